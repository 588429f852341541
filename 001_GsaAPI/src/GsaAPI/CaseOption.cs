namespace GsaAPI
{
  /// <summary>
  /// Specifies whether a Analysis or Combination Case is being made active.
  /// </summary>
  public enum CaseOption
  {
    /// <summary>
    /// An Analysis Case is being made active.
    /// </summary>
    Analysis = 2,
    /// <summary>
    /// A Combination Case is being made active.
    /// </summary>
    Combination = 4
  }
}
