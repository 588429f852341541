/*
 * Wraps a native grid area load. It exposes the projection flag, value, load case, axis, grid
 * surface, polyline reference, direction, shape type and name. Properties shared with other grid
 * loads go through the pointer cast to CGridLoadBase, while value, polyline reference and type use
 * the area-load pointer directly. Every setter checks editability before writing, and the
 * direction setter accepts only X, Y or Z. A load without an owner is released by eak and then
 * delete, and its pointer is then cleared.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class GridAreaLoadHandle : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.CGridAreaLoad* m_pWrapped;

    internal unsafe Pellenex.Data.CGridAreaLoad* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // With an owner set, neither eak nor delete is called from this wrapper.
      if (this.m_owner != null)
        return;
      Pellenex.Data.CGridAreaLoad* gridAreaLoad = this.m_pWrapped;
      if (gridAreaLoad == null)
        return;
      Module1.eak(gridAreaLoad);
      Module1.delete((void*) gridAreaLoad, 776UL);
      this.m_pWrapped = null;
    }

    ~GridAreaLoadHandle()
    {
      this.Dispose(false);
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.ReleaseWrapped();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
      GC.KeepAlive((object) this);
    }
  }

  public class GridAreaLoad : GridAreaLoadHandle
  {
    public GridAreaLoad()
    {
    }

    internal unsafe GridAreaLoad(Pellenex.Data.CGridAreaLoad* gridAreaLoad, object owner)
      : base(gridAreaLoad, owner)
    {
    }

    public unsafe bool IsProjected
    {
      // The bool is marshalled as one byte (U1) in both directions rather than as the default
      // four-byte Win32 BOOL.
      [return: MarshalAs(UnmanagedType.U1)] get
      {
        bool flag = Module1.ebc((Pellenex.Data.CGridLoadBase*) this.Wrapped());
        GC.KeepAlive((object) this);
        return flag;
      }
      [param: MarshalAs(UnmanagedType.U1)] set
      {
        this.CheckEditability();
        Module1.ebb((Pellenex.Data.CGridLoadBase*) this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double Value
    {
      get
      {
        // Value is read and written on the area-load pointer itself, not through the CGridLoadBase
        // cast used by the shared properties.
        double num = Module1.eay(this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.eax(this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe int Case
    {
      get
      {
        // The load case is stored on the shared grid-load base and is read as a plain int with no
        // range check.
        int num = Module1.ebg((Pellenex.Data.CGridLoadBase*) this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.ebf((Pellenex.Data.CGridLoadBase*) this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe int AxisProperty
    {
      get
      {
        int num = Module1.ebe((Pellenex.Data.CGridLoadBase*) this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.ebd((Pellenex.Data.CGridLoadBase*) this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe int GridSurface
    {
      get
      {
        int num = Module1.eaw((Pellenex.Data.CGridLoadBase*) this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.eav((Pellenex.Data.CGridLoadBase*) this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe int PolyLineReference
    {
      get
      {
        int num = Module1.ean(this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.eam(this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe Direction Direction
    {
      get
      {
        // The stored number is cast to Direction without the range check that the setter applies.
        Direction direction = (Direction) Module1.eba((Pellenex.Data.CGridLoadBase*) this.Wrapped());
        GC.KeepAlive((object) this);
        return direction;
      }
      set
      {
        this.CheckEditability();
        // Only X, Y and Z are accepted. Any other value, such as XX, throws before the native
        // object is touched. An accepted value is cast to Pellenex.Direction by its number.
        switch (value)
        {
          case Direction.X:
          case Direction.Y:
          case Direction.Z:
            Module1.eaz((Pellenex.Data.CGridLoadBase*) this.Wrapped(), (Pellenex.Direction) value);
            // KeepAlive sits inside the accepted branch, so it runs only after eaz has returned.
            GC.KeepAlive((object) this);
            break;
          default:
            throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
        }
      }
    }

    public unsafe GridAreaPolyLineType Type
    {
      get
      {
        // The shape type is converted between GridAreaPolyLineType and the native Shape enum by
        // numeric cast in both directions, with no range check.
        GridAreaPolyLineType areaPolyLineType = (GridAreaPolyLineType) Module1.eau(this.Wrapped());
        GC.KeepAlive((object) this);
        return areaPolyLineType;
      }
      set
      {
        this.CheckEditability();
        // Any GridAreaPolyLineType value, including one outside the defined members, is passed on
        // to eat unchanged.
        Module1.eat(this.Wrapped(), (Pellenex.Data.CGridAreaLoad.Shape) value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe string Name
    {
      get
      {
        // The name is read through the named-entity view of the load and copied into a managed
        // string.
        string str = new string(Module1.djv(Module1.djt((Pellenex.NamedEntity*) this.Wrapped())));
        GC.KeepAlive((object) this);
        return str;
      }
    }
  }
}
