/*
 * Wraps a native beam section for reading and editing its material, pool and colour, for reading
 * its offsets, and for fetching section properties on demand. Section works through Wrapped,
 * calling CheckEditability before writes and GC.KeepAlive after native calls. Every material and
 * geometry call passes index 0. Properties() hands out a SectionProperties view that makes a new
 * native SecProp call on every read, so no value is cached on the managed side.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public partial class SectionBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Non-null means the native section is held elsewhere.
    /// </summary>
    private object m_owner;

    /// <summary>
    /// Native section that every accessor of Section and SectionProperties goes through.
    /// </summary>
    private unsafe Pellenex.Data.CSection* m_pWrapped;

    ~SectionBase()
    {
      this.Dispose(false);
    }

    internal unsafe Pellenex.Data.CSection* Wrapped()
    {
      return this.m_pWrapped;
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      // All cleanup is left to fwm, whether it is reached from Dispose or from the finalizer.
      this.fwm();
    }

    public void Dispose()
    {
      this.Dispose(true);
      // Keeps the finalizer from repeating the cleanup later.
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class Section : SectionBase
  {
    /// <summary>
    /// Only this internal constructor exists, so a Section is always built around an existing
    /// native pointer.
    /// </summary>
    internal unsafe Section(Pellenex.Data.CSection* section, object owner) : base(section, owner)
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
      // Write-only. The RGB value is converted to a uint and stored on the NamedEntity base.
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CSection* wrapped = this.Wrapped();
        uint value2 = Convert.ColourRGBToCOLORREF(value);
        Pellenex.NamedEntity.SetColour((Pellenex.NamedEntity*)wrapped, value2);
        GC.KeepAlive(this);
      }
    }

    public unsafe MaterialType MaterialType
    {
      get
      {
        // Index 0 selects the first material entry, and the setter below passes the same index.
        Pellenex.MatType materialType = Pellenex.Data.CSection.GetMaterialType(this.Wrapped(), 0);
        GC.KeepAlive(this);
        return (MaterialType)materialType;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CSection.SetMaterialType(this.Wrapped(), (Pellenex.MatType)value, 0);
        GC.KeepAlive(this);
      }
    }

    public unsafe BasicOffset BasicOffset
    {
      get
      {
        // Reads the reference point from the additional offset. Each of the nine listed points
        // maps to one BasicOffset; for example, BOTTOM_CENTRE gives Bottom.
        Pellenex.RefPt refPt = Pellenex.Data.CSAddOffset.GetRefPt(Pellenex.Data.CSection.GetAddOffset(this.Wrapped()));
        BasicOffset result;
        switch (refPt)
        {
          case Pellenex.RefPt.CENTROID:
            result = GsaAPI.BasicOffset.Centroid;
            break;
          case Pellenex.RefPt.TOP_LEFT:
            result = GsaAPI.BasicOffset.TopLeft;
            break;
          case Pellenex.RefPt.TOP_CENTRE:
            result = GsaAPI.BasicOffset.Top;
            break;
          case Pellenex.RefPt.TOP_RIGHT:
            result = GsaAPI.BasicOffset.TopRight;
            break;
          case Pellenex.RefPt.MID_LEFT:
            result = GsaAPI.BasicOffset.Left;
            break;
          case Pellenex.RefPt.MID_RIGHT:
            result = GsaAPI.BasicOffset.Right;
            break;
          case Pellenex.RefPt.BOTTOM_LEFT:
            result = GsaAPI.BasicOffset.BottomLeft;
            break;
          case Pellenex.RefPt.BOTTOM_CENTRE:
            result = GsaAPI.BasicOffset.Bottom;
            break;
          case Pellenex.RefPt.BOTTOM_RIGHT:
            result = GsaAPI.BasicOffset.BottomRight;
            break;
          // Any other reference point has no BasicOffset match and throws ArgumentException. The
          // offset is read-only here.
          default:
            throw new ArgumentException("Invalid RefPt");
        }

        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe int MaterialGradeProperty
    {
      get
      {
        // The getter passes index 0 to the section. The setter instead fetches material list entry
        // 0 and writes the grade on that entry.
        int result = Pellenex.Data.CSection.GetMatGradeProperty(this.Wrapped(), 0);
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CSection.SetMatGradeProperty(Pellenex.Data.CSection.GetMatList(this.Wrapped(), 0), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int MaterialAnalysisProperty
    {
      get
      {
        // Same pattern as the grade: read by index 0, and written on material list entry 0.
        int result = Pellenex.Data.CSection.GetMatAnalProperty(this.Wrapped(), 0);
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CSection.SetMatAnalProperty(Pellenex.Data.CSection.GetMatList(this.Wrapped(), 0), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe int Pool
    {
      get
      {
        // Plain integer pass-through, with no range check on write.
        int result = Pellenex.Data.CSection.GetPoolId(this.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        Pellenex.Data.CSection.SetPoolId(this.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe double AdditionalOffsetY
    {
      get
      {
        // Y and Z are read-only and both come from the same native additional-offset record.
        double result = Pellenex.Data.CSAddOffset.GetAddOffset(Pellenex.Data.CSection.GetAddOffset(this.Wrapped())).Y;
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double AdditionalOffsetZ
    {
      get
      {
        double result = Pellenex.Data.CSAddOffset.GetAddOffset(Pellenex.Data.CSection.GetAddOffset(this.Wrapped())).Z;
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe string MaterialTypeAsString()
    {
      Pellenex.MatType materialType = Pellenex.Data.CSection.GetMaterialType(this.Wrapped(), 0);
      GC.KeepAlive(this);
      // The text follows the member names of MaterialType_duplicate1; unmatched values print as
      // numbers.
      string result = ((MaterialType_duplicate1)materialType).ToString();
      GC.KeepAlive(this);
      return result;
    }

    public SectionProperties Properties()
    {
      // Returns a new view on each call. It holds only this Section and fetches nothing until a
      // property is read.
      return new SectionProperties(this);
    }
  }

  public class SectionProperties
  {
    /// <summary>
    /// Holding this reference keeps the Section reachable, so it cannot be finalized while the view
    /// is still in use.
    /// </summary>
    private Section _section;

    internal SectionProperties(Section offset)
    {
      this._section = null;
      this._section = offset;
    }

    public unsafe double Angle
    {
      get
      {
        // Every property here follows one pattern. Material list entry 0 is viewed as section
        // geometry, and SecProp is called with the same 0.0 argument plus one property selector.
        // Only the selector differs between the properties.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Angle);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Area
    {
      get
      {
        // Read-only, like every value on this view; the geometry cannot be changed through it.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Area);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Iyy
    {
      get
      {
        // Iyy, Izz, Iyz, Iuu and Ivv each pass the selector of the same name.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Iyy);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Izz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Izz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Iyz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Iyz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Iuu
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Iuu);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Ivv
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Ivv);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double TorsionConstant
    {
      get
      {
        // TorsionConstant uses the selector J.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.J);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double WarpingConstant
    {
      get
      {
        // WarpingConstant uses the selector CoefTorViness.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.CoefTorViness);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Kyy
    {
      get
      {
        // Kyy, Kzz, Kuu and Kvv use their same-named selectors, and each read is a separate native
        // call.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Kyy);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Kzz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Kzz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Kuu
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Kuu);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Kvv
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Kvv);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Zy
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Zy);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Zpy
    {
      get
      {
        // Zpy and Zpz use the pZy and pZz selectors, which are distinct from the Zy and Zz
        // selectors.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.pZy);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Zz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Zz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Zpz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.pZz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Ry
    {
      get
      {
        // Ry and Rz likewise pass the selectors of the same name.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Ry);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double Rz
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.Rz);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double SurfaceAreaPerLength
    {
      get
      {
        // The per-length values come from the same SecProp call, using the SurfaceAreaPerLength
        // and VolumePerLength selectors.
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.SurfaceAreaPerLength);
        GC.KeepAlive(this);
        return result;
      }
    }

    public unsafe double VolumePerLength
    {
      get
      {
        double result = Pellenex.Data.CSecGeom.SecProp((Pellenex.Data.CSecGeom*)Pellenex.Data.CSection.GetMatList(this._section.Wrapped(), 0), 0.0, Pellenex.Data.section.Property.VolumePerLength);
        GC.KeepAlive(this);
        return result;
      }
    }
  }
}
