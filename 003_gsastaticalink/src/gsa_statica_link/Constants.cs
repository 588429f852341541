namespace gsa_statica_link
{
    public static class Constants
    {
        public enum ElementExtendedPropEnum
        {
            NodalOffsetX1,
            NodalOffsetX2,
            NodalOffsetY,
            NodalOffsetZ
        }

        /// <summary>
        /// Used as keys for extended element properties.
        /// </summary>
        public const string ElementRefPropertyName = "element ref";
        public const string NodalOffsetPropertyName = "nodal offset";
        /// <summary>
        /// Element record version text expected when building or parsing element records.
        /// </summary>
        public const string ElementRecordVersion = "4";
        /// <summary>
        /// Element records with fewer fields than this are too short to read.
        /// </summary>
        public const int GWAElementMinFieldCount = 16;
    }
}
