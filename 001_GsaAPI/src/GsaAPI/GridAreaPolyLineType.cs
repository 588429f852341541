namespace GsaAPI
{
/// <summary>
/// Values start at 1; zero matches no member.
/// </summary>
public enum GridAreaPolyLineType
{
  PLANE = 1,
  POLYREF = 2,
  POLYGON = 3
}
}
