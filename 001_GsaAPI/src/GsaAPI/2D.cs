/*
 * Wraps a native 2D element property for reading and editing its type, plane axis, material,
 * colour and stiffness modifiers. It frees the native object on disposal or finalization unless an
 * owner is recorded. Getters read the native object on every call, setters call CheckEditability
 * before writing, and each native call is followed by GC.KeepAlive so the wrapper outlives it.
 * Type and AxisProperty work together: choosing LOAD resets the axis to 0, and a non-zero axis is
 * refused while the native type is E_2D_LOAD_PANEL.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public partial class Prop2DBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Non-null means another object holds the native property, so ReleaseNative will not free it.
    /// </summary>
    private object m_owner;

    /// <summary>
    /// Native property behind every accessor here and in Prop2DModifier; null after release.
    /// </summary>
    private unsafe Pellenex.Data.CProp2D* m_pWrapped;

    ~Prop2DBase()
    {
      this.Dispose(false);
    }

    internal unsafe Pellenex.Data.CProp2D* Wrapped()
    {
      return this.m_pWrapped;
    }

    /// <summary>
    /// Frees the native property only when it is unowned. Nulling the pointer keeps a repeated
    /// Dispose, or the finalizer, from freeing it twice.
    /// </summary>
    private unsafe void ReleaseNative()
    {
      if (this.m_owner == null)
      {
        Pellenex.Data.CProp2D* wrapped = this.m_pWrapped;
        if (wrapped != null)
        {
          Module1.egt(wrapped);
          Module1.delete((void*)wrapped, 816UL);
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
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class Prop2D : Prop2DBase
  {
    public Prop2D()
    {
    }

    internal unsafe Prop2D(Pellenex.Data.CProp2D* prop2D, object owner) : base(prop2D, owner)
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

    /// <summary>
    /// Write-only. The RGB value is converted to a uint by Convert.ColourRGBToCOLORREF and stored
    /// through the NamedEntity base of the native object.
    /// </summary>
    public unsafe ValueType Colour
    {
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp2D* wrapped = this.Wrapped();
        uint value2 = Convert.ColourRGBToCOLORREF(value);
        Pellenex.NamedEntity.SetColour((Pellenex.NamedEntity*)wrapped, value2);
        GC.KeepAlive(this);
      }
    }

    public unsafe Property2D_Type Type
    {
      get
      {
        Pellenex.Data.PropertyType2d result = Pellenex.Data.CProp2D.GetPropertyType(this.Wrapped());
        GC.KeepAlive(this);
        return (Property2D_Type)result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        // Choosing LOAD first resets the plane axis to 0, before the type itself is written.
        if (value == Property2D_Type.LOAD)
        {
          Pellenex.Data.CProp2D.SetPlaneAxisProperty(this.Wrapped(), 0);
        }

        Pellenex.Data.CProp2D.SetPropertyType(this.Wrapped(), (Pellenex.Data.PropertyType2d)value);
        GC.KeepAlive(this);
      }
    }

    public unsafe SupportType SupportType
    {
      get
      {
        // SupportType and ReferenceEdge both come from the same native support-type value, each
        // converted by a different Module1 helper.
        SupportType result = Module1.GetManagedSupportType(Pellenex.Data.CProp2D.GetSupportType(this.Wrapped()));
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe int ReferenceEdge
    {
      get
      {
        int result = Module1.GetReferenceEdge(Pellenex.Data.CProp2D.GetSupportType(this.Wrapped()));
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe int AxisProperty
    {
      get
      {
        // The native getter returns a pointer to the stored axis, which is dereferenced here to
        // copy the value out.
        int result = *Pellenex.Data.CProp2D.GetPlaneAxisProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        // The current type is read first so a load panel can be checked. For example, a value of 3
        // on an E_2D_LOAD_PANEL throws, while 0 is stored.
        Pellenex.Data.PropertyType2d propertyType = Pellenex.Data.CProp2D.GetPropertyType(this.Wrapped());
        GC.KeepAlive(this);
        if (propertyType == Pellenex.Data.PropertyType2d.E_2D_LOAD_PANEL && value != 0)
        {
          throw new ArgumentException("The load panel should be on the global axis");
        }

        Pellenex.Data.CProp2D.SetPlaneAxisProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe MaterialType MaterialType
    {
      get
      {
        Pellenex.MatType result = Pellenex.Data.CProp2D.GetMatType(this.Wrapped());
        GC.KeepAlive(this);
        return (MaterialType)result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp2D.SetMatType(this.Wrapped(), (Pellenex.MatType)value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int MaterialGradeProperty
    {
      get
      {
        int result = *Pellenex.Data.CProp2D.GetMatGradeProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp2D.SetMatGradeProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int MaterialAnalysisProperty
    {
      get
      {
        int result = *Pellenex.Data.CProp2D.GetMatAnalysisProperty(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CProp2D.SetMatAnalysisProperty(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe double AdditionalOffsetZ
    {
      get
      {
        // Only the Z component of the additional offset is exposed, and only for reading.
        double result = Pellenex.Data.CSAddOffset.GetAddOffset(Pellenex.Data.CProp2D.GetAddOffset(this.Wrapped())).Z;
        GC.KeepAlive(this);
        return result;
      }
    }

    public Prop2DModifier PropertyModifier
    {
      get
      {
        // Returns a new modifier view bound to this property on each call. The view caches
        // nothing, so its reads and writes go straight to the native object.
        return new Prop2DModifier(this);
      }
    }

    public unsafe string TypeAsString()
    {
      Pellenex.Data.PropertyType2d propertyType = Pellenex.Data.CProp2D.GetPropertyType(this.Wrapped());
      GC.KeepAlive(this);
      // Enum ToString gives the member name, or the number when the native value has no matching
      // Property2D_Type member.
      string result = ((Property2D_Type)propertyType).ToString();
      GC.KeepAlive(this);
      return result;
    }

    public unsafe string MaterialTypeAsString()
    {
      Pellenex.MatType matType = Pellenex.Data.CProp2D.GetMatType(this.Wrapped());
      GC.KeepAlive(this);
      // The text follows the member names of MaterialType_duplicate2, not MaterialType.
      string result = ((MaterialType_duplicate2)matType).ToString();
      GC.KeepAlive(this);
      return result;
    }
  }
}
