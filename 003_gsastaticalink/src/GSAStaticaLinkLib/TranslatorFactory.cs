namespace GSAStaticaLinkLib
{
    /// <summary>
    /// Holds no state and builds nothing yet; the constructor only allows creating an instance.
    /// </summary>
    internal class TranslatorFactory
    {
        public TranslatorFactory()
        {
        }
    }
}
