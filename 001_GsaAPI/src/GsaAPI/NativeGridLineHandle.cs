using System;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native grid line only when no owner was given.
  /// </summary>
  public class NativeGridLineHandle : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe CGridLine* m_pWrapped;

    internal unsafe CGridLine* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeGridLineHandle(CGridLine* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeGridLineHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        CGridLine* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          ((Pellenex.NamedEntity*)wrapped)->Destroy();
          // Destroy through NamedEntity runs before the block is freed.
          NativeModule.Delete((void*)wrapped, 208UL);
          // Nulling the pointer makes later disposal a no-op.
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
    }
  }
}
