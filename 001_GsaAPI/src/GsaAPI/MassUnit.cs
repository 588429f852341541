namespace GsaAPI
{
  /// <summary>
  /// Mass Unit
  /// </summary>
  public enum MassUnit
  {
    /// <summary>
    /// Kilogram.
    /// </summary>
    Kilogram,
    /// <summary>
    /// Tonne.
    /// </summary>
    Tonne,
    /// <summary>
    /// Kilotonne.
    /// </summary>
    Kilotonne,
    /// <summary>
    /// Gram.
    /// </summary>
    Gram,
    /// <summary>
    /// A unit of weight.
    /// </summary>
    Pound,
    /// <summary>
    /// Another unit of weight.
    /// </summary>
    Ton,
    /// <summary>
    /// A unit of mass.
    /// </summary>
    Slug,
    /// <summary>
    /// Kilopound-force-second squared / inch.
    /// </summary>
    KilopoundForceSecondSquaredPerInch,
    /// <summary>
    /// Kilopound-force-second squared / foot.
    /// </summary>
    KilopoundForceSecondSquaredPerFoot,
    /// <summary>
    /// Pound-force-second squared / inch.
    /// </summary>
    PoundForceSecondSquaredPerInch,
    /// <summary>
    /// Pound-force-second squared / foot.
    /// </summary>
    PoundForceSecondSquaredPerFoot,
    /// <summary>
    /// Kilopound.
    /// </summary>
    Kilopound,
  }
}
