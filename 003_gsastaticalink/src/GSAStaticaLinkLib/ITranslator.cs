namespace GSAStaticaLinkLib
{
    /// <summary>
    /// Contract for objects that must be opened before use and closed afterward.
    /// </summary>
    internal interface ITranslator
    {
        void Open();
        void Close();
    }
}
