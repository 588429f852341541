namespace GsaAPI
{
	/// <summary>
	/// Extenal class representing a logger of GSA API features.
	/// </summary>
	public class FeatureLogger
	{
		/// <summary>
		/// Default constructor.
		/// </summary>
		public FeatureLogger()
		{
		}
	}
}
