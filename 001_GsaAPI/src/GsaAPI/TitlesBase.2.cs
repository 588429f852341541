using System;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Owns a native titles block only when created without an owner; otherwise the owner frees it.
  /// </summary>
  public class TitlesBase : IDisposable
  {
    private Object m_owner;
    private unsafe CTitles* m_pWrapped;

    internal unsafe TitlesBase(CTitles* wrapped, Object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    ~TitlesBase()
    {
      Dispose(false);
    }

    private unsafe void DestroyWrapped()
    {
      // Freeing an owned block here would leave the owner with a dangling pointer.
      if (m_owner == null)
      {
        CTitles* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          NativeMethods.Pellenex_Data_CTitles_destructor(wrapped);
          NativeMethods.delete((void*)wrapped, 648UL);
          // Nulling the pointer makes repeated disposal harmless.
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

    internal unsafe CTitles* Wrapped()
    {
      return m_pWrapped;
    }
  }
}
