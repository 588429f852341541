namespace GsaAPI {
public enum GridSurfaceExpansionType
{
  /// <summary>
  /// UNDEF is -1, so LEGACY is 0 and the default value.
  /// </summary>
  UNDEF = -1,
  LEGACY,
  PLANE_ASPECT,
  PLANE_SMOOTH,
  PLANE_CORNER
}
} // namespace GsaAPI
