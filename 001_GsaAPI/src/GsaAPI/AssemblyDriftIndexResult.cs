namespace GsaAPI
{
  /// <summary>
  /// Drift index of an assembly at a position, per direction.
  /// </summary>
  public struct AssemblyDriftIndexResult
  {
    public double      Position;
    public string Storey;
    public double      X;
    public double      Y;
    public double      XY;
  }
}
