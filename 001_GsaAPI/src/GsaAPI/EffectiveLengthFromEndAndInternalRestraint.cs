using System;
using Pellenex.Data;

namespace GsaAPI
{
  public partial class EffectiveLengthFromEndAndInternalRestraint : EffectiveLengthFromEndRestraintAndGeometry
  {
    public unsafe InternalContinuousRestraint RestraintAlongMember
    {
      get
      {
        // Reads the continuous restraint at index 0 of the member's sub-object.
        CRestraint* _ptr = Module1.dtq(Module1.dtw(this.Wrapped()), 0, false);
        // The combined mask is checked before the single top flange bit, so Pinned wins when its
        // bits match.
        if (Module1.dtp(_ptr, 3145795, false))
        {
          GC.KeepAlive(this);
          return InternalContinuousRestraint.Pinned;
        }
        if (Module1.dtp(_ptr, 1, false))
        {
          GC.KeepAlive(this);
          return InternalContinuousRestraint.TopFlangeLateral;
        }
        // This path skips KeepAlive, unlike the other returns.
        return InternalContinuousRestraint.Free;
      }
    }

    public unsafe InternalIntermediateRestraint RestraintAtBracedPoints
    {
      get
      {
        CRestraint* _rst = Module1.dti(Module1.dtw(this.Wrapped()), 0, false);

        // The combined test comes first, so a point with both flanges restrained is not reported
        // as top only.
        if (Module1.dtp(_rst, 1050179, false))
        {
          GC.KeepAlive(this);
          return InternalIntermediateRestraint.TopAndBottomFlangeLateral;
        }
        if (Module1.dtp(_rst, 1, false))
        {
          GC.KeepAlive(this);
          return InternalIntermediateRestraint.TopFlangeLateral;
        }
        // Bottom only is reported only when the top flange bit is clear.
        if (Module1.dtp(_rst, 2, false))
        {
          GC.KeepAlive(this);
          return InternalIntermediateRestraint.BottomFlangeLateral;
        }
        return InternalIntermediateRestraint.Free;
      }
    }
  }
}
