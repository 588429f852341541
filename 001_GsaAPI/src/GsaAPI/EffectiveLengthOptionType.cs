namespace GsaAPI
{
/// <summary>
/// Absolute is zero and therefore the default.
/// </summary>
public enum EffectiveLengthOptionType
{
  Absolute = 0,
  Relative = 1
}
}
