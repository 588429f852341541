namespace GsaAPI
{
	/// <summary>
	/// Assembly result at a position, tagged with its storey name.
	/// </summary>
	public struct AssemblyResult
	{
		public double      Position;
		public string Storey;
		public Double6 Values;
	}
}
