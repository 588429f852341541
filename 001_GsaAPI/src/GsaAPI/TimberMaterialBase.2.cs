using System;
using Pellenex.Data.Design;

namespace GsaAPI
{
  /// <summary>
  /// Wraps a native timber material; the native object is freed here only when no owner was
  /// supplied.
  /// </summary>
  public class TimberMaterialBase : SidAblility, IDisposable
  {
    private Object m_owner;
    private unsafe CMatTimber* m_pWrapped;

    internal unsafe TimberMaterialBase(CMatTimber* wrapped, Object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    ~TimberMaterialBase()
    {
      Dispose(false);
    }

    internal unsafe CMatTimber* Wrapped()
    {
      return m_pWrapped;
    }

    private unsafe void DestroyWrapped()
    {
      // With a non-null owner the native memory belongs to the owner, and deleting it here would
      // free it twice.
      if (m_owner == null)
      {
        CMatTimber* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          NativeMethods.Pellenex_Data_Design_CMatTimber_destructor(wrapped);
          // The size passed to delete must match the native allocation of this type.
          NativeMethods.delete((void*)wrapped, 2008UL);
          // Nulling the pointer makes a second Dispose or the later finalizer a no-op.
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(Boolean disposing)
    {
      DestroyWrapped();
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}
