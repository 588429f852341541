namespace GsaAPI
{
/// <summary>
/// Pinned is a large value, not the next in sequence.
/// </summary>
public enum InternalContinuousRestraint
{
  Free = 0,
  Pinned = 3145795,
  TopFlangeLateral = 1
}
}
