namespace GsaAPI
{
  public enum EdgeLoadOption
  {
    /// <summary>
    /// Whether an edge load is a pressure or a force.
    /// </summary>
    Pressure = 0,

    Force = 1
  }
}
