using Pellenex.Data;
using System;

namespace GsaAPI
{
  /// <summary>
  /// Effective lengths are stored natively as one signed double: negative means Relative, holding
  /// the magnitude.
  /// </summary>
  public partial class EffectiveLengthFromUserSpecifiedValue : EffectiveLength
  {
    /// <summary>
    /// Effective length about the local y-axis and its option.
    /// </summary>
    public unsafe EffectiveLengthAttribute EffectiveLengthAboutY
    {
      get
      {
        if (Module1.dtf(this.Wrapped()) < 0.0)
        {
          // A stored -0.7 reads back as Relative 0.7, while 3.5 reads back as Absolute 3.5.
          EffectiveLengthAttribute _effectiveLengthAttribute = new EffectiveLengthAttribute(EffectiveLengthOptionType.Relative, -Module1.dtf(this.Wrapped()));
          GC.KeepAlive(this);
          return _effectiveLengthAttribute;
        }
        EffectiveLengthAttribute _effectiveLengthAttribute1 = new EffectiveLengthAttribute(EffectiveLengthOptionType.Absolute, Module1.dtf(this.Wrapped()));
        GC.KeepAlive(this);
        return _effectiveLengthAttribute1;
      }
      set
      {
        CMember* _wrapped = this.Wrapped();
        // A Relative value is negated before storing; a negative Relative input is therefore
        // stored positive and reads back as Absolute.
        double _value;
        if (value._effectiveLengthOptionType == EffectiveLengthOptionType.Relative)
        {
          _value = -value._value;
        }
        else
        {
          _value = value._value;
        }
        // A stored zero reads back as Absolute, since only values below zero count as Relative.
        Module1.dte(_wrapped, _value);
        GC.KeepAlive(this);
      }
    }


    /// <summary>
    /// Effective length about the local z-axis and its option.
    /// </summary>
    public unsafe EffectiveLengthAttribute EffectiveLengthAboutZ
    {
      get
      {
        if (Module1.dtd(this.Wrapped()) < 0.0)
        {
          EffectiveLengthAttribute _effectiveLengthAttribute = new EffectiveLengthAttribute(EffectiveLengthOptionType.Relative, -Module1.dtd(this.Wrapped()));
          GC.KeepAlive(this);
          return _effectiveLengthAttribute;
        }
        EffectiveLengthAttribute _effectiveLengthAttribute1 = new EffectiveLengthAttribute(EffectiveLengthOptionType.Absolute, Module1.dtd(this.Wrapped()));
        GC.KeepAlive(this);
        return _effectiveLengthAttribute1;
      }
      set
      {
        CMember* _wrapped = this.Wrapped();
        double _value;
        if (value._effectiveLengthOptionType == EffectiveLengthOptionType.Relative)
        {
          _value = -value._value;
        }
        else
        {
          _value = value._value;
        }
        // Same sign encoding as EffectiveLengthAboutY, applied to the z-axis value.
        Module1.dtc(_wrapped, _value);
        GC.KeepAlive(this);
      }
    }


    /// <summary>
    /// Effective length for lateral torsional buckling and its option.
    /// </summary>
    public unsafe EffectiveLengthAttribute EffectiveLengthLaterialTorsional
    {
      get
      {
        if (Module1.dtb(this.Wrapped()) < 0.0)
        {
          EffectiveLengthAttribute _effectiveLengthAttribute = new EffectiveLengthAttribute(EffectiveLengthOptionType.Relative, -Module1.dtb(this.Wrapped()));
          GC.KeepAlive(this);
          return _effectiveLengthAttribute;
        }
        EffectiveLengthAttribute _effectiveLengthAttribute1 = new EffectiveLengthAttribute(EffectiveLengthOptionType.Absolute, Module1.dtb(this.Wrapped()));
        GC.KeepAlive(this);
        return _effectiveLengthAttribute1;
      }
      set
      {
        CMember* _wrapped = this.Wrapped();
        double _value;
        if (value._effectiveLengthOptionType == EffectiveLengthOptionType.Relative)
        {
          _value = -value._value;
        }
        else
        {
          _value = value._value;
        }
        // Same sign encoding, applied to the lateral torsional value.
        Module1.dta(_wrapped, _value);
        GC.KeepAlive(this);
      }
    }
  }
}
