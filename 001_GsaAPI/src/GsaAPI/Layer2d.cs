namespace GsaAPI {
public enum Layer2d
{
  /// <summary>
  /// Values run from Bottom = 1 to Top = 3, so zero matches no layer.
  /// </summary>
  Top = 3,
  Middle = 2,
  Bottom = 1
}
} // namespace GsaAPI
