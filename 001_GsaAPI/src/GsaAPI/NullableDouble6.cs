namespace GsaAPI
{
  /// <summary>
  /// Represents an array of 6 nullable doubles, e.g. Nullable stiffnesses or spring stiffnesses
  /// </summary>
  public class NullableDouble6
  {
    /// <summary>
    /// Each component may be null independently; callers decide what null means.
    /// </summary>
    private double? x;
    private double? y;
    private double? z;
    private double? xx;
    private double? yy;
    private double? zz;

    /// <summary>
    /// Gets the X value
    /// </summary>
    public double? X
    {
      get { return x; }
    }

    /// <summary>
    /// Gets the Y value
    /// </summary>
    public double? Y
    {
      get { return y; }
    }

    /// <summary>
    /// Gets the Z value
    /// </summary>
    public double? Z
    {
      get { return z; }
    }

    /// <summary>
    /// Gets the XX value
    /// </summary>
    public double? XX
    {
      get { return xx; }
    }

    /// <summary>
    /// Gets the YY value
    /// </summary>
    public double? YY
    {
      get { return yy; }
    }

    /// <summary>
    /// Gets the ZZ value
    /// </summary>
    public double? ZZ
    {
      get { return zz; }
    }

    /// <summary>
    /// Leaves all six values null until Set is called.
    /// </summary>
    internal NullableDouble6() { }

    /// <summary>
    /// Creates a nullable double 6 from individual values
    /// </summary>
    public NullableDouble6(double? x, double? y, double? z, double? xx, double? yy, double? zz)
    {
      this.x = x;
      this.y = y;
      this.z = z;
      this.xx = xx;
      this.yy = yy;
      this.zz = zz;
    }

    /// <summary>
    /// Replaces all six values together; there is no per-component update.
    /// </summary>
    internal void Set(double? x, double? y, double? z, double? xx, double? yy, double? zz)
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
