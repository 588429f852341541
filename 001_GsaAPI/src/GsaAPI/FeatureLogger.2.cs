using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Has no state or behaviour.
    /// </summary>
    public class FeatureLogger
    {
        public FeatureLogger() { }
    }
}		//GsaAPI
