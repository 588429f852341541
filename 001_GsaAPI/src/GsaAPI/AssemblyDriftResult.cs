namespace GsaAPI
{
  /// <summary>
  /// Drift of an assembly at a position, per direction.
  /// </summary>
  public struct AssemblyDriftResult
  {
    public double      Position;
    public string Storey;
    public double      X;
    public double      Y;
    public double      XY;
  }
}
