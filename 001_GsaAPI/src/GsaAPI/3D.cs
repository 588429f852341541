/*
 * Wraps a native 3D element property for reading and editing its axis, material and colour. It
 * frees the native object on disposal or finalization unless an owner is recorded. Each accessor
 * makes one native call through Wrapped, followed by GC.KeepAlive, and each setter first calls
 * CheckEditability.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public partial class Prop3DBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Non-null means the native property is held elsewhere and is not freed here.
    /// </summary>
    private object m_owner;

    private unsafe Pellenex.Data.CProp3D* m_pWrapped;

    ~Prop3DBase()
    {
      this.Dispose(false);
    }

    internal unsafe Pellenex.Data.CProp3D* Wrapped()
    {
      return this.m_pWrapped;
    }

    /// <summary>
    /// Frees only unowned objects and nulls the pointer, so a second release does nothing.
    /// </summary>
    private unsafe void ReleaseNative()
    {
      if (this.m_owner == null)
      {
        Pellenex.Data.CProp3D* wrapped = this.m_pWrapped;
        if (wrapped != null)
        {
          Module1.eim(wrapped);
          Module1.delete((void*)wrapped, 320UL);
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
      // Keeps the finalizer from running Dispose(false) again later.
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class Prop3D : Prop3DBase
  {
    public Prop3D()
    {
    }

    internal unsafe Prop3D(Pellenex.Data.CProp3D* prop3D, object owner) : base(prop3D, owner)
    {
    }

    public unsafe string Name
    {
      get
      {
        string result = new string(this.Wrapped()->GetName());
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe ValueType Colour
    {
      // Write-only. The RGB value is converted to a uint and stored through the NamedEntity base.
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp3D* wrapped = this.Wrapped();
        uint value2 = Convert.ColourRGBToCOLORREF(value);
        Pellenex.NamedEntity.SetColour((Pellenex.NamedEntity*)wrapped, value2);
        GC.KeepAlive(this);
      }
    }

    public unsafe int AxisProperty
    {
      get
      {
        int result = Pellenex.Data.CProp3D.GetAxisProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        // Unlike the 2D property, any axis value is passed straight to the native setter, with no
        // check against the property type.
        Pellenex.Data.CProp3D.SetAxisProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe MaterialType MaterialType
    {
      get
      {
        Pellenex.MatType result = Pellenex.Data.CProp3D.GetMatType(this.Wrapped());
        GC.KeepAlive(this);
        return (MaterialType)result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp3D.SetMatType(this.Wrapped(), (Pellenex.MatType)value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int MaterialGradeProperty
    {
      get
      {
        // The grade getter dereferences a returned pointer, while the analysis getter below
        // receives the int directly.
        int result = *Pellenex.Data.CProp3D.GetMatGradeProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp3D.SetMatGradeProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int MaterialAnalysisProperty
    {
      get
      {
        int result = Pellenex.Data.CProp3D.GetMatAnalysisProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp3D.SetMatAnalysisProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe string MaterialTypeAsString()
    {
      Pellenex.MatType matType = Pellenex.Data.CProp3D.GetMatType(this.Wrapped());
      GC.KeepAlive(this);
      // The text follows the member names of MaterialType_duplicate3; a value with no matching
      // member prints as its number.
      string result = ((MaterialType_duplicate3)matType).ToString();
      GC.KeepAlive(this);
      return result;
    }
  }
}
