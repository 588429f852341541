/*
 * Exposes a 2D property's stiffness modifiers as option-and-value pairs, packing the option into
 * the sign of one native double. Prop2DModifierAttribute holds an option and a non-negative value.
 * Prop2DModifier reads each native modifier, treating a negative number as BY with its magnitude
 * and any other number as TO; it writes BY as the negated value and TO unchanged. Before each
 * write it checks the owning Prop2D's editability, and every access goes to the native object.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public class Prop2DModifierAttribute
  {
    private Prop2DModifierOptionType _option;

    private double _value;

    /// <summary>
    /// Negative values are refused because the sign of the stored number carries the option. For
    /// example, BY 0.5 is stored as -0.5.
    /// </summary>
    public Prop2DModifierAttribute(Prop2DModifierOptionType option, double value)
    {
      if (value < 0.0)
      {
        throw new ArgumentException("Value has to be positive.");
      }

      this._option = option;
      this._value = value;
    }

    public Prop2DModifierAttribute()
    {
      // Default is BY 1.0, which is stored natively as -1.0 when assigned.
      this._option = Prop2DModifierOptionType.BY;
      this._value = 1.0;
    }

    public Prop2DModifierOptionType Option
    {
      get
      {
        return this._option;
      }
    }

    public double Value
    {
      get
      {
        return this._value;
      }
    }
  }

  public class Prop2DModifier
  {
    /// <summary>
    /// Prop2D whose native object every accessor of this view reads or writes.
    /// </summary>
    private Prop2D _prop2D;

    internal Prop2DModifier(Prop2D prop2D)
    {
      this._prop2D = null;
      this._prop2D = prop2D;
    }

    public unsafe double AdditionalMass
    {
      get
      {
        // Additional mass is a plain double, with no sign encoding and no range check on write.
        double result = *Pellenex.Data.CProp2D.GetModMass(this._prop2D.Wrapped());
        GC.KeepAlive(this);
        return result;
      }
      set
      {
        SidAblility prop2D = this._prop2D;
        if (prop2D != null)
        {
          prop2D.CheckEditability();
        }

        Pellenex.Data.CProp2D.SetModMass(this._prop2D.Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe Prop2DModifierAttribute InPlane
    {
      get
      {
        Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
        // A stored -0.8 reads back as BY 0.8, and a stored 0.8 reads back as TO 0.8.
        double modPlaneStiff = Pellenex.Data.CProp2D.GetModPlaneStiff(wrapped);
        if (modPlaneStiff < 0.0)
        {
          GC.KeepAlive(this);
          return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, modPlaneStiff * -1.0);
        }
        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, modPlaneStiff);
      }
      set
      {
        SidAblility prop2D = this._prop2D;
        if (prop2D != null)
        {
          prop2D.CheckEditability();
        }

        // A null attribute fails here with NullReferenceException, after the editability check has
        // run.
        if (value.Option == Prop2DModifierOptionType.BY)
        {
          Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
          // BY is negated so the getter can recover the option from the sign.
          double value2 = value.Value * -1.0;
          Pellenex.Data.CProp2D.SetModPlaneStiff(wrapped, value2);
        }
        else
        {
          Pellenex.Data.CProp2D* wrapped2 = this._prop2D.Wrapped();
          double value3 = value.Value;
          Pellenex.Data.CProp2D.SetModPlaneStiff(wrapped2, value3);
        }

        GC.KeepAlive(this);
      }
    }

    public unsafe Prop2DModifierAttribute Bending
    {
      get
      {
        Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
        // Bending uses the out-of-plane native modifier, with the same sign encoding as InPlane.
        double modOutPlaneStiff = Pellenex.Data.CProp2D.GetModOutPlaneStiff(wrapped);
        if (modOutPlaneStiff < 0.0)
        {
          GC.KeepAlive(this);
          return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, modOutPlaneStiff * -1.0);
        }
        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, modOutPlaneStiff);
      }
      set
      {
        SidAblility prop2D = this._prop2D;
        if (prop2D != null)
        {
          prop2D.CheckEditability();
        }

        if (value.Option == Prop2DModifierOptionType.BY)
        {
          Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
          double value2 = value.Value * -1.0;
          Pellenex.Data.CProp2D.SetModOutPlaneStiff(wrapped, value2);
        }
        else
        {
          Pellenex.Data.CProp2D* wrapped2 = this._prop2D.Wrapped();
          double value3 = value.Value;
          Pellenex.Data.CProp2D.SetModOutPlaneStiff(wrapped2, value3);
        }

        GC.KeepAlive(this);
      }
    }

    public unsafe Prop2DModifierAttribute Shear
    {
      get
      {
        Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
        // Shear uses the same sign encoding on the shear stiffness modifier.
        double modShearStiff = Pellenex.Data.CProp2D.GetModShearStiff(wrapped);
        if (modShearStiff < 0.0)
        {
          GC.KeepAlive(this);
          return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, modShearStiff * -1.0);
        }
        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, modShearStiff);
      }
      set
      {
        SidAblility prop2D = this._prop2D;
        if (prop2D != null)
        {
          prop2D.CheckEditability();
        }

        if (value.Option == Prop2DModifierOptionType.BY)
        {
          Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
          double value2 = value.Value * -1.0;
          Pellenex.Data.CProp2D.SetModShearStiff(wrapped, value2);
        }
        else
        {
          Pellenex.Data.CProp2D* wrapped2 = this._prop2D.Wrapped();
          double value3 = value.Value;
          Pellenex.Data.CProp2D.SetModShearStiff(wrapped2, value3);
        }

        GC.KeepAlive(this);
      }
    }

    public unsafe Prop2DModifierAttribute Volume
    {
      get
      {
        Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
        // Volume uses the same sign encoding on the volumetric modifier.
        double modVolumetric = Pellenex.Data.CProp2D.GetModVolumetric(wrapped);
        if (modVolumetric < 0.0)
        {
          GC.KeepAlive(this);
          return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, modVolumetric * -1.0);
        }
        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, modVolumetric);
      }
      set
      {
        SidAblility prop2D = this._prop2D;
        if (prop2D != null)
        {
          prop2D.CheckEditability();
        }

        if (value.Option == Prop2DModifierOptionType.BY)
        {
          Pellenex.Data.CProp2D* wrapped = this._prop2D.Wrapped();
          double value2 = value.Value * -1.0;
          Pellenex.Data.CProp2D.SetModVolumetric(wrapped, value2);
        }
        else
        {
          Pellenex.Data.CProp2D* wrapped2 = this._prop2D.Wrapped();
          double value3 = value.Value;
          Pellenex.Data.CProp2D.SetModVolumetric(wrapped2, value3);
        }

        GC.KeepAlive(this);
      }
    }
  }
}
