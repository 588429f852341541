/*
 * Wraps a general spring property in which each of six directions (X, Y, Z, XX, YY, ZZ) holds a
 * numeric stiffness, a spring-curve id, or neither. Curve ids are read through dzk, which returns
 * a pointer to the stored integer. Stiffnesses are read and written through dud and duf. A zero in
 * native storage is reported as null, and a null stiffness is written back as zero. Each stiffness
 * setter checks editability, then passes the new value and that direction's current curve to
 * StiffnessException, and only then writes.
 */
using System;
using System.Security.Permissions;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;

namespace GsaAPI
{
  public class GeneralSpringProperty : SpringProperty
  {
    public GeneralSpringProperty()
      : base(Pellenex.Data.SpringType.General)
    {
    }

    internal unsafe GeneralSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner)
      : base(springProp, owner, Pellenex.Data.SpringType.General)
    {
    }

    /// <summary>
    /// Throws when a new stiffness and an existing curve are both present for the same direction. A
    /// null stiffness always passes, which is how a caller clears it. Example: with curve 4 on X,
    /// setting StiffnessX = 1e6 throws, while StiffnessX = null succeeds and stores 0.0.
    /// </summary>
    internal void StiffnessException(double? stiffness, int? curve)
    {
      if (stiffness.HasValue && curve.HasValue)
        throw new ArgumentException("Curve has been assigned and need to be reset to zero or null before assigning stiffness");
      GC.KeepAlive((object) this);
    }

    internal void CurveException(double? stiffness, int? curve)
    {
      if (stiffness.HasValue && curve.HasValue)
      {
        if (curve.Value < 0)
          throw new ArgumentException("Curve Id should be positive value");
        throw new ArgumentException("Stiffness has value and needs to be reset to zero or null before assigning a curve");
      }
      GC.KeepAlive((object) this);
    }

    public unsafe int? SpringCurveX
    {
      get
      {
        // dzk yields a pointer to the native curve id for X, and the dereference copies the int
        // out.
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.X);
        int? nullable;
        // Only a positive id is returned for X; zero or a negative number gives null. Example: 7
        // gives 7, and -2 gives null.
        if (num1 > 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        // KeepAlive after the native read keeps this wrapper reachable until the curve id has been
        // copied out.
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe int? SpringCurveY
    {
      get
      {
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.Y);
        int? nullable;
        // The Y getter, like the remaining curve getters, treats any nonzero id as set. So -2 is
        // returned as -2, and only 0 gives null.
        if (num1 != 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe int? SpringCurveZ
    {
      get
      {
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.Z);
        int? nullable;
        if (num1 != 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe int? SpringCurveXX
    {
      get
      {
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.XX);
        int? nullable;
        if (num1 != 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe int? SpringCurveYY
    {
      get
      {
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.YY);
        int? nullable;
        if (num1 != 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe int? SpringCurveZZ
    {
      get
      {
        int num1 = *Module1.dzk(this.Wrapped(), Pellenex.Direction.ZZ);
        int? nullable;
        if (num1 != 0)
        {
          int num2 = num1;
          nullable = new int?(num2);
        }
        else
          nullable = new int?();
        int? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
    }

    public unsafe double? StiffnessX
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.X);
        double? nullable;
        // A stored 0.0 reads as null, so an explicit zero stiffness and an unset one look the
        // same. Example: 1.5e6 reads back as 1.5e6.
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        // The current curve is read first, so the check can throw before duf changes anything.
        this.StiffnessException(value, this.SpringCurveX);
        // Null is written as 0.0, which the getter reports as null again, so clearing round-trips.
        Module1.duf(this.Wrapped(), Pellenex.Direction.X, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double? StiffnessY
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.Y);
        double? nullable;
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        // Each direction checks only its own curve, so a curve on X does not block setting a
        // stiffness on Y.
        this.StiffnessException(value, this.SpringCurveY);
        Module1.duf(this.Wrapped(), Pellenex.Direction.Y, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double? StiffnessZ
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.Z);
        double? nullable;
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        this.StiffnessException(value, this.SpringCurveZ);
        Module1.duf(this.Wrapped(), Pellenex.Direction.Z, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double? StiffnessXX
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.XX);
        double? nullable;
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        // The rotational directions follow the same rule: the XX stiffness can only be set while
        // SpringCurveXX reads null.
        this.StiffnessException(value, this.SpringCurveXX);
        Module1.duf(this.Wrapped(), Pellenex.Direction.XX, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double? StiffnessYY
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.YY);
        double? nullable;
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        this.StiffnessException(value, this.SpringCurveYY);
        Module1.duf(this.Wrapped(), Pellenex.Direction.YY, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe double? StiffnessZZ
    {
      get
      {
        double num1 = Module1.dud(this.Wrapped(), Pellenex.Direction.ZZ);
        double? nullable;
        // As on the other axes, a negative stiffness is nonzero and is returned unchanged rather
        // than as null.
        if (num1 != 0.0)
        {
          double num2 = num1;
          nullable = new double?(num2);
        }
        else
          nullable = new double?();
        double? num3 = nullable;
        GC.KeepAlive((object) this);
        return num3;
      }
      set
      {
        this.CheckEditability();
        this.StiffnessException(value, this.SpringCurveZZ);
        Module1.duf(this.Wrapped(), Pellenex.Direction.ZZ, !value.HasValue ? 0.0 : value.Value);
        GC.KeepAlive((object) this);
      }
    }
  }
}
