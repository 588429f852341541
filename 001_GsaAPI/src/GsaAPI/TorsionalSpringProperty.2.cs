using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Torsional spring: its single stiffness is stored in the XX (rotational) direction of the
  /// native spring.
  /// </summary>
  public class TorsionalSpringProperty : SpringProperty
  {
    public TorsionalSpringProperty() : base(Pellenex.Data.SpringType.TORSIONALSPRING) 
    {}
    internal unsafe TorsionalSpringProperty(CSpringProp* springProp, Object owner) : base(springProp, owner, Pellenex.Data.SpringType.TORSIONALSPRING) { }

    /// <summary>The stiffness of a torsional spring</summary>
    public unsafe double Stiffness
    {
        // Uses Direction.XX, not X, so it does not share a slot with a tension spring's stiffness.
        get { double rtnVal = NativeMethods.Pellenex_Data_SpringProperties_Stiffness_get(Wrapped(), Direction.XX); GC.KeepAlive(this); return rtnVal; }
        set { NativeMethods.Pellenex_Data_SpringProperties_Stiffness_set(Wrapped(), Direction.XX, value); GC.KeepAlive(this); }
    }
  }
}
