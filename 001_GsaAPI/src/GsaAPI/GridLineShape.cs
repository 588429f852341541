namespace GsaAPI
{
public enum GridLineShape
{
  /// <summary>
  /// Line is zero and therefore the default shape.
  /// </summary>
  Line,
  Arc
}
}
