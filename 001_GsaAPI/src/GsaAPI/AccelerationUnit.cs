namespace GsaAPI
{
    /// <summary>
    /// Acceleration Unit
    /// </summary>
    public enum AccelerationUnit
    {
        /// <summary>
        /// Meter / Second^2.
        /// </summary>
        MeterPerSecondSquared,
        /// <summary>
        /// Centimetre / Second^2.
        /// </summary>
        CentimeterPerSecondSquared,
        /// <summary>
        /// Millimetre / Second^2.
        /// </summary>
        MillimeterPerSecondSquared,
        /// <summary>
        /// Foot / Second^2.
        /// </summary>
        FootPerSecondSquared,
        /// <summary>
        /// Inch / Second^2.
        /// </summary>
        InchPerSecondSquared,
        /// <summary>
        /// G
        /// </summary>
        Gravity,
        /// <summary>
        /// % g
        /// </summary>
        Percentgravity,
        /// <summary>
        /// mg
        /// </summary>
        Milligravity,
        /// <summary>
        /// gal
        /// </summary>
        Gal
    }
}
