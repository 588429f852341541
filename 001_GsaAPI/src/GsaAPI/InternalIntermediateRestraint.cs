namespace GsaAPI
{
/// <summary>
/// TopAndBottomFlangeLateral is not the bitwise OR of the two single-flange values.
/// </summary>
public enum InternalIntermediateRestraint
{
  Free = 0,
  TopFlangeLateral = 1,
  BottomFlangeLateral = 2,
  TopAndBottomFlangeLateral = 1050179
}
}
