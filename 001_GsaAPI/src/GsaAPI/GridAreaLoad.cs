using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Grid area load; case, axis, grid surface, projection and direction live on the shared grid
  /// load base.
  /// </summary>
  public class GridAreaLoad : NativeGridAreaLoadHandle
  {
    public GridAreaLoad() : base()
    {
    }

    internal unsafe GridAreaLoad(CGridAreaLoad* gridAreaLoad, object owner) : base(gridAreaLoad, owner)
    {
    }

    /// <summary>
    /// Projection is stored on the grid load base, so the pointer is cast to it.
    /// </summary>
    public unsafe bool IsProjected
    {
      get
      {
        return ((CGridLoadBase*)this.Wrapped())->IsProjected();
      }
      set
      {
        ((CGridLoadBase*)this.Wrapped())->SetIsProjected(value);
      }
    }

    /// <summary>
    /// Value is read and written on the area load itself, not the base.
    /// </summary>
    public unsafe double Value
    {
      get
      {
        return this.Wrapped()->GetValue();
      }
      set
      {
        this.Wrapped()->SetValue(value);
      }
    }

    public unsafe int Case
    {
      get
      {
        return ((CGridLoadBase*)this.Wrapped())->GetCase();
      }
      set
      {
        ((CGridLoadBase*)this.Wrapped())->SetCase(value);
      }
    }

    /// <summary>
    /// Axis property, grid surface and case are plain ints passed through unchecked.
    /// </summary>
    public unsafe int AxisProperty
    {
      get
      {
        return ((CGridLoadBase*)this.Wrapped())->GetAxisProperty();
      }
      set
      {
        ((CGridLoadBase*)this.Wrapped())->SetAxisProperty(value);
      }
    }

    public unsafe int GridSurface
    {
      get
      {
        return ((CGridLoadBase*)this.Wrapped())->GetGridSurface();
      }
      set
      {
        ((CGridLoadBase*)this.Wrapped())->SetGridSurface(value);
      }
    }

    /// <summary>
    /// The setter goes through SetPolyLineRef while the getter uses GetPolyLineReference.
    /// </summary>
    public unsafe int PolyLineReference
    {
      get
      {
        return this.Wrapped()->GetPolyLineReference();
      }
      set
      {
        this.Wrapped()->SetPolyLineRef(value);
      }
    }

    public unsafe Direction Direction
    {
      get
      {
        // The native direction is cast straight to the managed enum, so both enums must keep
        // matching values.
        return (Direction)((CGridLoadBase*)this.Wrapped())->GetLoadDirection();
      }
      set
      {
        // Only X, Y and Z are accepted; the rotational directions throw and leave the load
        // unchanged.
        switch (value)
        {
          case GsaAPI.Direction.X:
          case GsaAPI.Direction.Y:
          case GsaAPI.Direction.Z:
            ((CGridLoadBase*)this.Wrapped())->SetLoadDirection((Pellenex.Direction)value);
            return;
          default:
            throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
        }
      }
    }

    public unsafe GridAreaPolyLineType Type
    {
      get
      {
        // Polyline type is cast between the managed enum and the native shape, so their values
        // must stay aligned.
        return (GridAreaPolyLineType)this.Wrapped()->GetPolyLineType();
      }
      set
      {
        this.Wrapped()->SetPolyLineType((CGridAreaLoad.Shape)value);
      }
    }
    
    /// <summary>
    /// Name is copied out of the native NamedEntity on each call.
    /// </summary>
    public unsafe string Name => new string(((ATL.AtlBlock8*)((NamedEntity*)this.Wrapped())->GetName())->GetString());
  }
}
