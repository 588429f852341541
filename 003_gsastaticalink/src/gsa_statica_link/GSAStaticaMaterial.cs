namespace gsa_statica_link
{
    /// <summary>
    /// Holds a GSA material reference.
    /// </summary>
    public class GSAStaticaMaterial
    {
        public int gsaMaterialRef { get; set; }
    }
}
