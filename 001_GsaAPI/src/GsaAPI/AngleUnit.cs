namespace GsaAPI
{
/// <summary>
/// Angle unit; member order sets the numeric values, from zero.
/// </summary>
public enum AngleUnit
{
  Radian,
  Degree,
  Gradian
}
}
