using System;
using System.Linq;
using Pellenex.Data;
using Pellenex;


namespace GsaAPI
{
  /// <summary>
  /// Caches nine restraint settings and mirrors them as flag bits on a native restraint.
  /// </summary>
  public class MemberEndRestraint : RestraintWrapper
  {
    internal RotationalRestraint _topFlangeWarpingRestraint;
    internal RotationalRestraint _bottomFlangeWarpingRestraint;
    internal TorsionalRestraint _torsionalRestraint;
    internal RotationalRestraint _majorAxisRotationalRestraint;
    internal RotationalRestraint _minorAxisRotationalRestraint;
    internal TranslationalRestraint _topFlangeLateralRestraint;
    internal TranslationalRestraint _bottomFlangeLateralRestraint;
    internal TranslationalRestraint _majorAxisTranslationalRestraint;
    internal TranslationalRestraint _minorAxisTranslationalRestraint;

    public MemberEndRestraint(
      RotationalRestraint topFlangeWarpingRestraint,
      RotationalRestraint bottomFlangeWarpingRestraint,
      RotationalRestraint majorAxisRotationalRestraint,
      RotationalRestraint minorAxisRotationalRestraint,
      TorsionalRestraint torsionalRestraint,
      TranslationalRestraint topFlangeLateralRestraint,
      TranslationalRestraint bottomFlangeLateralRestraint,
      TranslationalRestraint majorAxisTranslationalRestraint,
      TranslationalRestraint minorAxisTranslationalRestraint
    ) {
      // Disposes the base if any step throws, including a consistency rejection, so a half-built
      // object never leaks native memory.
      bool _exitFlag = false;
      try
      {
        _topFlangeWarpingRestraint = topFlangeWarpingRestraint;
        _bottomFlangeWarpingRestraint = bottomFlangeWarpingRestraint;
        _majorAxisRotationalRestraint = majorAxisRotationalRestraint;
        _minorAxisRotationalRestraint = minorAxisRotationalRestraint;
        _torsionalRestraint = torsionalRestraint;
        _topFlangeLateralRestraint = topFlangeLateralRestraint;
        _bottomFlangeLateralRestraint = bottomFlangeLateralRestraint;
        _majorAxisTranslationalRestraint = majorAxisTranslationalRestraint;
        _minorAxisTranslationalRestraint = minorAxisTranslationalRestraint;
        // Bits must be written before MakeConsistent, because the check compares the native result
        // with the cached values.
        SetRestraint();
        MakeConsistent();
        _exitFlag = true;
      }
      finally
      {
        if (!_exitFlag)
        {
          base.Dispose(true);
        }
      }
    }

    /// <summary>
    /// Wraps an existing native restraint and fills the cached fields from its bits.
    /// </summary>
    internal unsafe MemberEndRestraint(CRestraint* restraint, object owner) : base(restraint, owner)
    {
      bool _exitFlag = false;
      try
      {
        GetRestraint();
        _exitFlag = true;
      }
      finally
      {
        if (!_exitFlag)
        {
          base.Dispose(true);
        }
      }
    }

    /// <summary>
    /// Clears the native flags first, then sets one bit for each Full or Partial choice; None sets
    /// no bit.
    /// </summary>
    internal unsafe void SetRestraint()
    {
      Module1.ecp(Wrapped());
      if (_topFlangeLateralRestraint == TranslationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 1);
      }
      if (_bottomFlangeLateralRestraint == TranslationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 2);
      }
      if (_majorAxisTranslationalRestraint == TranslationalRestraint.Full)
      {
        // Major axis translation uses 2097152 and minor axis uses 1048576; GetRestraint and
        // MakeConsistent read the same values.
        Module1.dtm(Wrapped(), 2097152);
      }
      if (_minorAxisTranslationalRestraint == TranslationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 1048576);
      }
      if (_topFlangeWarpingRestraint == RotationalRestraint.Full)
      {
        // Full and Partial warping use separate bits per flange: top uses 4 and 16, bottom uses 8
        // and 32.
        Module1.dtm(Wrapped(), 4);
      }
      if (_topFlangeWarpingRestraint == RotationalRestraint.Partial)
      {
        Module1.dtm(Wrapped(), 16);
      }
      if (_bottomFlangeWarpingRestraint == RotationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 8);
      }
      if (_bottomFlangeWarpingRestraint == RotationalRestraint.Partial)
      {
        Module1.dtm(Wrapped(), 32);
      }
      if (_torsionalRestraint == TorsionalRestraint.Full)
      {
        // Torsion uses 64, 128 and 256 for Full, Partial and Friction; GetRestraint checks them in
        // that order.
        Module1.dtm(Wrapped(), 64);
      }
      if (_torsionalRestraint == TorsionalRestraint.Partial)
      {
        Module1.dtm(Wrapped(), 128);
      }
      if (_torsionalRestraint == TorsionalRestraint.Friction)
      {
        Module1.dtm(Wrapped(), 256);
      }
      if (_majorAxisRotationalRestraint == RotationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 65536);
      }
      if (_majorAxisRotationalRestraint == RotationalRestraint.Partial)
      {
        Module1.dtm(Wrapped(), 131072);
      }
      if (_minorAxisRotationalRestraint == RotationalRestraint.Full)
      {
        Module1.dtm(Wrapped(), 262144);
      }
      if (_minorAxisRotationalRestraint == RotationalRestraint.Partial)
      {
        Module1.dtm(Wrapped(), 524288);
      }
      GC.KeepAlive(this);
    }

    /// <summary>
    /// Full takes precedence over Partial when both bits are set, because the checks are else-if
    /// chains.
    /// </summary>
    internal unsafe void GetRestraint()
    {
      _topFlangeLateralRestraint = TranslationalRestraint.None;
      if (Module1.dtp(Wrapped(), 1, false))
      {
        _topFlangeLateralRestraint = TranslationalRestraint.Full;
      }
      // The bottom flange and minor axis fields are not reset to None here, so a clear bit leaves
      // the field's prior value.
      if (Module1.dtp(Wrapped(), 2, false))
      {
        _bottomFlangeLateralRestraint = TranslationalRestraint.Full;
      }
      _majorAxisTranslationalRestraint = TranslationalRestraint.None;
      if (Module1.dtp(Wrapped(), 2097152, false))
      {
        _majorAxisTranslationalRestraint = TranslationalRestraint.Full;
      }
      if (Module1.dtp(Wrapped(), 1048576, false))
      {
        _minorAxisTranslationalRestraint = TranslationalRestraint.Full;
      }
      _topFlangeWarpingRestraint = RotationalRestraint.None;
      if (Module1.dtp(Wrapped(), 4, false))
      {
        _topFlangeWarpingRestraint = RotationalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 16, false))
      {
        _topFlangeWarpingRestraint = RotationalRestraint.Partial;
      }
      _bottomFlangeWarpingRestraint = RotationalRestraint.None;
      if (Module1.dtp(Wrapped(), 8, false))
      {
        _bottomFlangeWarpingRestraint = RotationalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 32, false))
      {
        _bottomFlangeWarpingRestraint = RotationalRestraint.Partial;
      }
      _torsionalRestraint = TorsionalRestraint.None;
      if (Module1.dtp(Wrapped(), 64, false))
      {
        _torsionalRestraint = TorsionalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 128, false))
      {
        _torsionalRestraint = TorsionalRestraint.Partial;
      }
      else if (Module1.dtp(Wrapped(), 256, false))
      {
        _torsionalRestraint = TorsionalRestraint.Friction;
      }
      _majorAxisRotationalRestraint = RotationalRestraint.None;
      if (Module1.dtp(Wrapped(), 65536, false))
      {
        _majorAxisRotationalRestraint = RotationalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 131072, false))
      {
        _majorAxisRotationalRestraint = RotationalRestraint.Partial;
      }
      _minorAxisRotationalRestraint = RotationalRestraint.None;
      if (Module1.dtp(Wrapped(), 262144, false))
      {
        _minorAxisRotationalRestraint = RotationalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 524288, false))
      {
        _minorAxisRotationalRestraint = RotationalRestraint.Partial;
      }
    }

    /// <summary>
    /// Lets the native side adjust the bits, then throws ArgumentException if the top, bottom,
    /// minor translational or torsional result differs from the cached request.
    /// </summary>
    internal unsafe void MakeConsistent()
    {
      Module1.eco(Wrapped());
      TranslationalRestraint _translationalRestraint = TranslationalRestraint.None;
      if (Module1.dtp(Wrapped(), 1, false))
      {
        _translationalRestraint = TranslationalRestraint.Full;
      }
      if (_translationalRestraint != this._topFlangeLateralRestraint)
      {
        throw new ArgumentException(string.Concat("Invalid restraint. Change the TopFlangeLateralRestraint from ", this._topFlangeLateralRestraint, " to ", _translationalRestraint));
      }
      _translationalRestraint = TranslationalRestraint.None;
      if (Module1.dtp(Wrapped(), 2, false))
      {
        _translationalRestraint = TranslationalRestraint.Full;
      }
      if (_translationalRestraint != this._bottomFlangeLateralRestraint)
      {
        throw new ArgumentException(string.Concat("Invalid restraint. Change the BottomFlangeLateralRestraint from ", this._bottomFlangeLateralRestraint, " to ", _translationalRestraint));
      }
      // The local is reset after the bottom flange check, so only the minor axis bit decides
      // this comparison.
      _translationalRestraint = TranslationalRestraint.None;
      if (Module1.dtp(Wrapped(), 1048576, false))
      {
        _translationalRestraint = TranslationalRestraint.Full;
      }
      if (_translationalRestraint != this._minorAxisTranslationalRestraint)
      {
        throw new ArgumentException(string.Concat("Invalid restraint. Change the MinorAxisTranslationalRestraint from ", this._minorAxisTranslationalRestraint, " to ", _translationalRestraint));
      }
      TorsionalRestraint _torsionalRestraint = TorsionalRestraint.None;
      if (Module1.dtp(Wrapped(), 64, false))
      {
        _torsionalRestraint = TorsionalRestraint.Full;
      }
      else if (Module1.dtp(Wrapped(), 128, false))
      {
        _torsionalRestraint = TorsionalRestraint.Partial;
      }
      else if (Module1.dtp(Wrapped(), 256, false))
      {
        _torsionalRestraint = TorsionalRestraint.Friction;
      }
      if (_torsionalRestraint != this._torsionalRestraint)
      {
        throw new ArgumentException(string.Concat("Invalid restraint. Change the TorsionalRestraint from ", this._torsionalRestraint, " to ", _torsionalRestraint));
      }
      GC.KeepAlive(this);
    }

    public RotationalRestraint TopFlangeWarpingRestraint
    {
      get
      {
        return this._topFlangeWarpingRestraint;
      }
    }

    public RotationalRestraint BottomFlangeWarpingRestraint
    {
      get
      {
        return this._bottomFlangeWarpingRestraint;
      }
    }

    public TorsionalRestraint TorsionalRestraint
    {
      get
      {
        return this._torsionalRestraint;
      }
    }

    public RotationalRestraint MajorAxisRotationalRestraint
    {
      get
      {
        return this._majorAxisRotationalRestraint;
      }
    }

    public RotationalRestraint MinorAxisRotationalRestraint
    {
      get
      {
        return this._minorAxisRotationalRestraint;
      }
    }

    public TranslationalRestraint TopFlangeLateralRestraint
    {
      get
      {
        return this._topFlangeLateralRestraint;
      }
    }

    public TranslationalRestraint BottomFlangeLateralRestraint
    {
      get
      {
        return this._bottomFlangeLateralRestraint;
      }
    }

    public TranslationalRestraint MajorAxisTranslationalRestraint
    {
      get
      {
        return this._majorAxisTranslationalRestraint;
      }
    }

    public TranslationalRestraint MinorAxisTranslationalRestraint
    {
      get
      {
        return this._minorAxisTranslationalRestraint;
      }
    }
  }
}
