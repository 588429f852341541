using System;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// General spring where each of the six directions holds either a stiffness or a curve id, not
  /// both.
  /// </summary>
  public class GeneralSpringProperty : SpringProperty
  {
    public GeneralSpringProperty()
      : base(SpringType.GENERAL)
    {
    }

    internal unsafe GeneralSpringProperty(CSpringProp* springProp, object owner)
      : base(springProp, owner, SpringType.GENERAL)
    {
    }


    /// <summary>
    /// Throws when assigning a non-null stiffness while a curve is set; passing null is always
    /// allowed so a stiffness can be cleared.
    /// </summary>
    internal void StiffnessException(double? stiffness, int? curve)
    {
      if (stiffness != null && curve != null)
      {
        throw new ArgumentException("Curve has been assigned and need to be reset to zero or null before assigning stiffness");
      }
    }

    /// <summary>
    /// Throws when both are non-null; a negative curve id reports the id error ahead of the
    /// stiffness conflict.
    /// </summary>
    internal void CurveException(double? stiffness, int? curve)
    {
      if (stiffness != null && curve != null)
      {
        if (curve < 0)
        {
          throw new ArgumentException("Curve Id should be positive value");
        }
        else
          throw new ArgumentException("Stiffness has value and needs to be reset to zero or null before assigning a curve");
      }
    }

    /// <summary>
    /// Curve ids share the native slot with stiffness and are read as an int through a pointer.
    /// </summary>
    public unsafe int? SpringCurveX
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.X);
        // X treats any value of zero or below as no curve, while the other directions treat only
        // zero as none.
        return curve <= 0 ? (int?)null : curve;
      }
    }

    public unsafe int? SpringCurveY
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.Y);
        // A negative id here is returned as is, unlike SpringCurveX.
        return curve == 0 ? (int?)null : curve;
      }
    }

    public unsafe int? SpringCurveZ
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.Z);
        return curve == 0 ? (int?)null : curve;
      }
    }

    public unsafe int? SpringCurveXX
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.XX);
        return curve == 0 ? (int?)null : curve;
      }
    }

    public unsafe int? SpringCurveYY
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.YY);
        return curve == 0 ? (int?)null : curve;
      }
    }

    public unsafe int? SpringCurveZZ
    {
      get
      {
        int curve = *Wrapped()->GetPropPtr(Pellenex.Direction.ZZ);
        return curve == 0 ? (int?)null : curve;
      }
    }

    /// <summary>
    /// Stiffness value for translational movement along X axis
    /// </summary>
    public unsafe double? StiffnessX
    {
      // A stored zero is reported as null, so a genuine zero stiffness cannot be told apart from
      // an unset one.
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.X);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      // The curve check runs first so nothing is written when it throws; null is stored as zero.
      set { StiffnessException(value, SpringCurveX); Wrapped()->SetValue(Pellenex.Direction.X, value != null ? value.Value : 0); }
    }

    /// <summary>
    /// Stiffness value for translational movement along Y axis
    /// </summary>
    public unsafe double? StiffnessY
    {
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.Y);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      set { StiffnessException(value, SpringCurveY); Wrapped()->SetValue(Pellenex.Direction.Y, value != null ? value.Value : 0); }
    }

    /// <summary>
    /// Stiffness value for translational movement along Z axis
    /// </summary>
    public unsafe double? StiffnessZ
    {
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.Z);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      set { StiffnessException(value, SpringCurveZ); Wrapped()->SetValue(Pellenex.Direction.Z, value != null ? value.Value : 0); }
    }

    /// <summary>
    /// Stiffness value for rotational movement about X axis
    /// </summary>
    public unsafe double? StiffnessXX
    {
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.XX);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      set { StiffnessException(value, SpringCurveXX); Wrapped()->SetValue(Pellenex.Direction.XX, value != null ? value.Value : 0); }
    }

    /// <summary>
    /// Stiffness value for rotational movement about Y axis
    /// </summary>
    public unsafe double? StiffnessYY
    {
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.YY);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      set { StiffnessException(value, SpringCurveYY); Wrapped()->SetValue(Pellenex.Direction.YY, value != null ? value.Value : 0); }
    }

    /// <summary>
    /// Stiffness value for rotational movement about Z axis
    /// </summary>
    public unsafe double? StiffnessZZ
    {
      get
      {
        double stiffness = Wrapped()->GetValue(Pellenex.Direction.ZZ);
        return stiffness == 0 ? (double?)null : stiffness;
      }
      set { StiffnessException(value, SpringCurveZZ); Wrapped()->SetValue(Pellenex.Direction.ZZ, value != null ? value.Value : 0); }
    }
  }
}
