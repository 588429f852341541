namespace GsaAPI
{
  /// <summary>
  /// A unit representing Force.
  /// </summary>
  public enum ForceUnit
  {
    /// <summary>
    /// Newton.
    /// </summary>
    Newton,
    /// <summary>
    /// Kilonewton.
    /// </summary>
    KiloNewton,
    /// <summary>
    /// Meganewton.
    /// </summary>
    MegaNewton,
    /// <summary>
    /// Pound-force.
    /// </summary>
    PoundForce,
    /// <summary>
    /// Kilopound-force.
    /// </summary>
    KiloPoundForce,
    /// <summary>
    /// Tonne-force.
    /// </summary>
    TonneForce
  }
}
