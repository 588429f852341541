using Pellenex.Data;
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
  /// <summary>
  /// Wraps a native restraint pointer; it frees the pointer only when no owner was given.
  /// </summary>
  public class RestraintWrapper : System.IDisposable
  {
    private object m_owner;
    private unsafe CRestraint* m_pWrapped;
    internal unsafe CRestraint* Wrapped()
    {
      return m_pWrapped;
    }
    private unsafe void Dispose_Immediate()
    {
      if (m_owner == null)
      {
        CRestraint* _ptr;
        if ((_ptr = m_pWrapped) != null)
        {
          var _ptr1 = _ptr;
          Module1.dtn(_ptr1);
          // The 88-byte size must match the native restraint object.
          Module1.delete(_ptr1, 88uL);
          m_pWrapped = null;
        }
      }
    }

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      Dispose_Immediate();
    }

    ~RestraintWrapper()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }

    /// <summary>
    /// Leaves the pointer null; Dispose then has nothing to free.
    /// </summary>
    internal RestraintWrapper()
    {
    }

    internal unsafe RestraintWrapper(CRestraint* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }
}
