namespace GsaAPI
{
  /// <summary>
  /// The methods used for display.
  /// </summary>
  public struct EntityDisplayMethod
  {
    /// <summary>
    /// Display methods for 1D, 2D and 3D entities set separately.
    /// </summary>
    public DisplayMethodFor1d For1d;

    public DisplayMethodFor2d For2d;

    public DisplayMethodFor3d For3d;
  }
}
