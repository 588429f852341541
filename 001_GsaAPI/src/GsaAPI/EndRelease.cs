using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
  /// <summary>
  /// A released degree of freedom is one with a stiffness value; null means not released.
  /// </summary>
  internal class EndReleaseEntry
  {
    private Nullable<double> stiffness_;

    public EndReleaseEntry(Nullable<double> stiffness)
    {
      set(stiffness);
    }

    public EndReleaseEntry([MarshalAs(UnmanagedType.U1)] bool release)
    {
      set(release ? 0.0 : default(Nullable<double>));
    }

    public bool release
    {
      [return: MarshalAs(UnmanagedType.U1)]
      get
      {
        // Released means a stiffness is present, and this includes zero.
        bool _result = stiffness_.HasValue;
        GC.KeepAlive(this);
        return _result;
      }
    }

    public Nullable<double> stiffness
    {
      get { return stiffness_; }
    }

    private void set(Nullable<double> stiffness)
    {
      if (stiffness.HasValue)
      {
        // Only negative values are rejected; zero and positive stiffnesses are accepted.
        if (stiffness < 0.0)
        {
          throw new ArgumentException("End release stiffness cannot be negative");
        }
      }
      stiffness_ = stiffness;
    }
  }

  public class EndRelease : IDisposable
  {
    private EndReleaseEntry X;
    private EndReleaseEntry Y;
    private EndReleaseEntry Z;
    private EndReleaseEntry XX;
    private EndReleaseEntry YY;
    private EndReleaseEntry ZZ;

    /// <summary>
    /// Any negative component throws ArgumentException from the entry constructor, stopping
    /// construction.
    /// </summary>
    public EndRelease(NullableDouble6 Stiffnesses)
    {
      X = new EndReleaseEntry(Stiffnesses.X);
      Y = new EndReleaseEntry(Stiffnesses.Y);
      Z = new EndReleaseEntry(Stiffnesses.Z);
      XX = new EndReleaseEntry(Stiffnesses.XX);
      YY = new EndReleaseEntry(Stiffnesses.YY);
      ZZ = new EndReleaseEntry(Stiffnesses.ZZ);
      GC.KeepAlive(this);
    }

    public EndRelease(Bool6 Releases)
    {
      X = new EndReleaseEntry(Releases.X);
      Y = new EndReleaseEntry(Releases.Y);
      Z = new EndReleaseEntry(Releases.Z);
      XX = new EndReleaseEntry(Releases.XX);
      YY = new EndReleaseEntry(Releases.YY);
      ZZ = new EndReleaseEntry(Releases.ZZ);
      GC.KeepAlive(this);
    }

    /// <summary>
    /// With no arguments, all six directions start not released.
    /// </summary>
    public EndRelease()
    {
      X = new EndReleaseEntry(false);
      Y = new EndReleaseEntry(false);
      Z = new EndReleaseEntry(false);
      XX = new EndReleaseEntry(false);
      YY = new EndReleaseEntry(false);
      ZZ = new EndReleaseEntry(false);
    }
    
    /// <summary>
    /// There is no native state, so disposal has nothing to release.
    /// </summary>
    private void Dispose_Immediate()
    {
    }

    public Bool6 Releases
    {
      get
      {
        // Each Bool6 flag is true exactly when the matching stiffness is non-null.
        Bool6 _boollist1 = new Bool6(X.release, Y.release, Z.release, XX.release, YY.release, ZZ.release);
        GC.KeepAlive(this);
        return _boollist1;
      }
    }

    public NullableDouble6 Stiffnesses
    {
      get
      {
        NullableDouble6 _nullableDouble6 = new NullableDouble6(X.stiffness, Y.stiffness, Z.stiffness, XX.stiffness, YY.stiffness, ZZ.stiffness);
        GC.KeepAlive(this);
        return _nullableDouble6;
      }
    }

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      this.Dispose_Immediate();
    }

    ~EndRelease()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}
