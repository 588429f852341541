namespace GsaAPI
{
  /// <summary>
  /// An enumeration describing a direction.
  /// </summary>
  public enum Direction
  {
    /// <summary>
    /// NONE is zero and therefore the default direction.
    /// </summary>
    NONE = 0, // No DIR

    /// <summary>
    /// x-direction as in axis.
    /// </summary>
    X = 1,
    /// <summary>
    /// y-direction as in axis.
    /// </summary>
    Y = 2,
    /// <summary>
    /// z-direction as in axis.
    /// </summary>
    Z = 3,

    /// <summary>
    /// xx-direction as in moment.
    /// </summary>
    XX = 4,
    /// <summary>
    /// yy-direction as in moment.
    /// </summary>
    YY = 5,
    /// <summary>
    /// zz-direction as in moment.
    /// </summary>
    ZZ = 6,

    /// <summary>
    /// xy-direction (xy plane).
    /// </summary>
    XY = 7,
    /// <summary>
    /// yz-direction (yz plane).
    /// </summary>
    YZ = 8,
    /// <summary>
    /// zx-direction (zx plane).
    /// </summary>
    ZX = 9,

    /// <summary>
    /// yx-direction (reverse of xy plane).
    /// </summary>
    YX = 10,
    /// <summary>
    /// zy-direction (reverse of yz plane).
    /// </summary>
    ZY = 11,
    /// <summary>
    /// xz-direction (reverse of zx plane).
    /// </summary>
    XZ = 12
  }
}
