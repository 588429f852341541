using System;
using Pellenex.Data;

namespace GsaAPI
{
  public partial class NativeGridAreaLoadHandle : SidAblility, IDisposable
  {
    /// <summary>
    /// Owns the native grid area load only when no owner was given.
    /// </summary>
    private object m_owner;
    private unsafe CGridAreaLoad* m_pWrapped;

    internal unsafe CGridAreaLoad* Wrapped()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeGridAreaLoadHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        CGridAreaLoad* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          // Destroy runs before Delete so contents are released before the block is freed.
          wrapped->Destroy();
          NativeModule.Delete((void*)wrapped, 504UL);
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
