using Pellenex;
using System;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Tension spring: its single stiffness is stored in the X direction of the native spring.
  /// </summary>
  public class TensionSpringProperty : SpringProperty
  {
    public TensionSpringProperty() : base( Pellenex.Data.SpringType.T) 
    {}

    internal unsafe TensionSpringProperty(CSpringProp* springProp, Object owner) : base(springProp, owner, Pellenex.Data.SpringType.T) { }


    /// <summary>The stiffness of the tension spring</summary>
    public unsafe double Stiffness
    {
        // Direction.X is the only slot read or written; other directions of the native spring are
        // left untouched.
        get { double rtnVal = NativeMethods.Pellenex_Data_SpringProperties_Stiffness_get(Wrapped(), Direction.X); GC.KeepAlive(this); return rtnVal; }
        set { NativeMethods.Pellenex_Data_SpringProperties_Stiffness_set(Wrapped(), Direction.X, value); GC.KeepAlive(this); }
    }
  }
}
