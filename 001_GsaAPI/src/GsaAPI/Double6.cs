using System;

namespace GsaAPI
{
  /// <summary>
  /// Callers can only read the six components. They are set by the public constructor or, inside
  /// the library, by Set.
  /// </summary>
  public class Double6
  {
    private System.Double x;
    private System.Double y;
    private System.Double z;
    private System.Double xx;
    private System.Double yy;
    private System.Double zz;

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

    public System.Double XX
    {
      get
      {
        return xx;
      }
    }

    public System.Double YY
    {
      get
      {
        return yy;
      }
    }

    public System.Double ZZ
    {
      get
      {
        return zz;
      }
    }

    /// <summary>
    /// All six components start at 0 until Set is called.
    /// </summary>
    internal Double6()
    {
    }

    public Double6(double x, double y, double z, double xx, double yy, double zz)
    {
      this.x = x;
      this.y = y;
      this.z = z;
      this.xx = xx;
      this.yy = yy;
      this.zz = zz;
    }

    /// <summary>
    /// Overwrites all six values in place, so an instance already handed out shows the new values.
    /// </summary>
    internal void Set(double x, double y, double z, double xx, double yy, double zz)
    {
      this.x = x;
      this.y = y;
      this.z = z;
      this.xx = xx;
      this.yy = yy;
      this.zz = zz;
    }
  }
}
