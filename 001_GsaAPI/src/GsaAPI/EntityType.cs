namespace GsaAPI
{
  /// <summary>
  /// Entity types used to define lists.
  /// </summary>
  public enum EntityType
  {
    /// <summary>
    /// Undefined is zero, so a default EntityList has no type.
    /// </summary>
    Undefined = 0,
    Node = 1,
    Element = 2,
    Member = 3,
    Case = 4,
    Assembly = 5
  }
}
