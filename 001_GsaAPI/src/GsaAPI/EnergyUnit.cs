namespace GsaAPI
{
  /// <summary>
  /// Energy Unit
  /// </summary>
  public enum EnergyUnit
  {
    /// <summary>
    /// Joule.
    /// </summary>
    Joule,
    /// <summary>
    /// Kilojoule.
    /// </summary>
    Kilojoule,
    /// <summary>
    /// Megajoule.
    /// </summary>
    Megajoule,
    /// <summary>
    /// Gigajoule.
    /// </summary>
    Gigajoule,
    /// <summary>
    /// Kilowatt Hour.
    /// </summary>
    KilowattHour,
    /// <summary>
    /// Inch-pound.
    /// </summary>
    InchPound,
    /// <summary>
    /// Foot-pound.
    /// </summary>
    FootPound,
    /// <summary>
    /// Calorie.
    /// </summary>
    Calorie,
    /// <summary>
    /// British Thermal unit.
    /// </summary>
    BritishThermalUnit
  }
}
