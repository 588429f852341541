using System;
using System.Runtime.InteropServices;
using Pellenex.Data;

namespace GsaAPI
{
  public class EffectiveLengthAttribute
  {
    internal EffectiveLengthOptionType _effectiveLengthOptionType;
    internal double _value;

    /// <summary>
    /// The value is stored as given; sign and range are interpreted only by the setters that use
    /// it.
    /// </summary>
    public EffectiveLengthAttribute(EffectiveLengthOptionType effectiveLengthOptionType, double value)
    {
      this._effectiveLengthOptionType = effectiveLengthOptionType;
      this._value = value;
    }

    public EffectiveLengthOptionType Option
    {
      get
      {
        return this._effectiveLengthOptionType;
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

  /// <summary>
  /// Wraps a native member pointer; it frees the pointer only when no owner was given.
  /// </summary>
  public class MemberWrapper : System.IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.CMember* m_pWrapped;
    internal unsafe Pellenex.Data.CMember* Wrapped()
    {
      return m_pWrapped;
    }

    internal MemberWrapper()
    {
    }

    internal unsafe MemberWrapper(Pellenex.Data.CMember* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    private unsafe void Dispose_Immediate()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CMember* _ptr;
        if ((_ptr = m_pWrapped) != null)
        {
          var _ptr1 = _ptr;
          Module1.dsy(_ptr1);
          // The 2640-byte size must match the native member object.
          Module1.delete(_ptr1, 2640uL);
          m_pWrapped = null;
        }
      }
    }

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      Dispose_Immediate();
    }

    ~MemberWrapper()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class EffectiveLength : MemberWrapper
  {
    internal EffectiveLength()
    {
    }

    internal unsafe EffectiveLength(CMember* member, object owner) :
      base(member, owner)
    {
    }

    /// <summary>
    /// Reads and writes go through the member's sub-object returned by dtw, not the member itself.
    /// </summary>
    public unsafe double DestablisingLoad
    {
      get
      {
        double _dtx = Module1.dtx(Module1.dtw(this.Wrapped()));
        GC.KeepAlive(this);
        return _dtx;
      }
      set
      {
        Module1.dtv(Module1.dtw(this.Wrapped()), value);
        GC.KeepAlive(this);
      }
    }

    public unsafe LoadReference DestablisingLoadPositionRelativeTo
    {
      get
      {
        LoadPos _loadPos = Module1.dtu(Module1.dtw(this.Wrapped()));
        GC.KeepAlive(this);
        // Cast by value between LoadPos and LoadReference, so both enums must keep the same
        // numbering.
        return (LoadReference)_loadPos;
      }
      set
      {
        Module1.dtt(Module1.dtw(this.Wrapped()), (LoadPos)value);
        GC.KeepAlive(this);
      }
    }
  }
}
