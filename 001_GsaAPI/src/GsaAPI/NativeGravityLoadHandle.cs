using System;
using Pellenex.Data;

namespace GsaAPI
{
  public partial class NativeGravityLoadHandle : SidAblility, IDisposable
  {
    /// <summary>
    /// Owns the native gravity load only when no owner was given.
    /// </summary>
    private object m_owner;
    private unsafe CGravityLoad* m_pWrapped;

    internal unsafe CGravityLoad* Wrapped()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeGravityLoadHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        CGravityLoad* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          // Destroy runs before Delete so the load's contents are released before its block is
          // freed.
          wrapped->Destroy();
          NativeModule.Delete((void*)wrapped, 928UL);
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
