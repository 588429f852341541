namespace GsaAPI
{
  /// <summary>
  /// Element type.
  /// </summary>
  public enum ElementType
  {
    /// <summary>
    /// Values skip gaps such as 4, 11 and 13, so they cannot serve as array indices.
    /// </summary>
    BAR = 1,
    BEAM = 2,
    SPRING = 3,
    QUAD4 = 5,
    QUAD8 = 6,
    TRI3 = 7,
    TRI6 = 8,
    LINK = 9,
    CABLE = 10,
    BRICK8 = 12,
    WEDGE6 = 14,
    TETRA4 = 16,
    SPACER = 19,
    STRUT = 20,
    TIE = 21,
    ROD = 23,
    DAMPER = 24,
    PYRAMID5 = 26
  }
}
