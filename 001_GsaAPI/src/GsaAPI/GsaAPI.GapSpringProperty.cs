/*
 * Exposes a single stiffness for a gap-type spring property. It reads and writes the native
 * spring's X-direction value through dud and duf on the pointer held by the base class.
 */
using System;
using System.Security.Permissions;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;

namespace GsaAPI
{
  public class GapSpringProperty : SpringProperty
  {
    public GapSpringProperty()
      : base(Pellenex.Data.SpringType.GAP)
    {
    }

    internal unsafe GapSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner)
      : base(springProp, owner, Pellenex.Data.SpringType.GAP)
    {
    }

    public unsafe double Stiffness
    {
      get
      {
        // Unlike the nullable stiffnesses of a general spring, a stored zero comes back here as
        // 0.0, not null.
        double num = Module1.dud(this.Wrapped(), Pellenex.Direction.X);
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        // Editability is checked before duf is called, so the check comes ahead of any native
        // write.
        this.CheckEditability();
        Module1.duf(this.Wrapped(), Pellenex.Direction.X, value);
        GC.KeepAlive((object) this);
      }
    }
  }
}
