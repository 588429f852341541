/*
 * Wraps a native node load so managed code can read and edit its load case, axis, direction and
 * value, and frees the native object on disposal or finalization unless an owner is recorded. Each
 * accessor gets the pointer through Wrapped and makes one native call. It then calls GC.KeepAlive,
 * so the finalizer cannot release the native load while that call is still running. Setters call
 * CheckEditability before writing.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public partial class NodeLoadBase : SidAblility, IDisposable
  {
    /// <summary>
    /// When non-null, the native load is held by another object, and ReleaseNative leaves it alone.
    /// </summary>
    private object m_owner;

    /// <summary>
    /// Native load that every accessor reads and writes; set to null once it has been released.
    /// </summary>
    private unsafe Pellenex.Data.CNodeLoad* m_pWrapped;

    ~NodeLoadBase()
    {
      this.Dispose(false);
    }

    internal unsafe Pellenex.Data.CNodeLoad* Wrapped()
    {
      return this.m_pWrapped;
    }

    /// <summary>
    /// Tears down and frees the native load only when no owner is recorded. Nulling the pointer
    /// afterwards makes a second Dispose, or the later finalizer, do nothing.
    /// </summary>
    private unsafe void ReleaseNative()
    {
      if (this.m_owner == null)
      {
        Pellenex.Data.CNodeLoad* wrapped = this.m_pWrapped;
        if (wrapped != null)
        {
          Module1.efv(wrapped);
          Module1.delete((void*)wrapped, 824UL);
          this.m_pWrapped = null;
        }
      }
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.ReleaseNative();
    }

    public void Dispose()
    {
      this.Dispose(true);
      // Keeps the finalizer from running Dispose(false) again after the native load has already
      // been released.
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class NodeLoad : NodeLoadBase
  {
    public NodeLoad()
    {
    }

    internal unsafe NodeLoad(Pellenex.Data.CNodeLoad* NodeLoad, object owner) : base(NodeLoad, owner)
    {
    }

    public unsafe int Case
    {
      get
      {
        // Case is stored on the load-base part of the native object, so the pointer is viewed as a
        // CLoadBase.
        int result = Pellenex.Data.CLoadBase.Get_iCase((Pellenex.Data.CLoadBase*)this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CLoadBase.Set_iCase((Pellenex.Data.CLoadBase*)this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int AxisProperty
    {
      get
      {
        // Reads through GetEffectiveAxisProperty, while the setter writes through SetAxis; these
        // are separate native calls.
        int result = Pellenex.Data.CNodeLoad.GetEffectiveAxisProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CNodeLoad.SetAxis(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe Direction Direction
    {
      get
      {
        Pellenex.Direction result = Pellenex.Data.CNodeLoad.GetDirection(this.Wrapped());
        GC.KeepAlive(this);
        return (Direction)result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        // Only these six directions reach the native setter. Any other value throws
        // ArgumentException, after CheckEditability has already run.
        switch (value)
        {
          case Direction.X:
          case Direction.Y:
          case Direction.Z:
          case Direction.XX:
          case Direction.YY:
          case Direction.ZZ:
            Pellenex.Data.CNodeLoad.SetDirection(this.Wrapped(), (Pellenex.Direction)value);
            GC.KeepAlive(this);
            return;
          default:
            throw new ArgumentException("Invalid load direction. Load can be applied in X, Y, Z, XX, YY and ZZ direction");
        }
      }
    }

    public unsafe double Value
    {
      get
      {
        double result = Pellenex.Data.CNodeLoad.GetValue(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CNodeLoad.SetValue(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe string Name
    {
      get
      {
        // Copies the native name into a new managed string; Name has no setter.
        string result = new string(this.Wrapped()->GetName());
        GC.KeepAlive(this);
        return result;
      }
    }
  }
}
