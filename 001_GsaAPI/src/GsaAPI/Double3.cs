using System;

namespace GsaAPI
{
  /// <summary>
  /// Callers can only read the components. The library writes them through the constructor or Set.
  /// </summary>
  public class Double3
  {
    private System.Double x;
    private System.Double y;
    private System.Double z;

    public System.Double X
    {
      get
      {
        return x;
      }
    }

    public System.Double Y
    {
      get
      {
        return y;
      }
    }

    public System.Double Z
    {
      get
      {
        return z;
      }
    }

    internal Double3()
    {
    }

    public Double3(double x, double y, double z)
    {
      this.x = x;
      this.y = y;
      this.z = z;
    }

    /// <summary>
    /// Updates the instance in place rather than creating a new one.
    /// </summary>
    internal void Set(double x, double y, double z)
    {
      this.x = x;
      this.y = y;
      this.z = z;
    }
  }
}
