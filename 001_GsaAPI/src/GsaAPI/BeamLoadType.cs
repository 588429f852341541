namespace GsaAPI
{
  /// <summary>
  /// Describes the type of 1D load.
  /// </summary>
  public enum BeamLoadType
  {
    /// <summary>
    /// Values start at 1, so a default of zero matches no member.
    /// </summary>
    POINT = 1,
    UNIFORM = 2,
    LINEAR = 3,
    PATCH = 4,
    TRILINEAR = 5
  }
}
