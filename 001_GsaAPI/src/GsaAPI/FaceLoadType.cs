namespace GsaAPI
{
/// <summary>
/// Face load kind; UNDEF is zero, so it is the default.
/// </summary>
public enum FaceLoadType
{
  UNDEF,
  CONSTANT,
  GENERAL,
  POINT,
  EQUATION
}
}
