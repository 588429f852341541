using System;
using Pellenex.Data.Design;

namespace GsaAPI
{
  /// <summary>
  /// Wraps a native steel material; the native object is freed here only when no owner was
  /// supplied.
  /// </summary>
  public class SteelMaterialBase : SidAblility, IDisposable
  {
    private Object m_owner;
    private unsafe CMatSteel* m_pWrapped;

    internal unsafe SteelMaterialBase(CMatSteel* wrapped, Object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    ~SteelMaterialBase()
    {
      Dispose(false);
    }

    internal unsafe CMatSteel* Wrapped()
    {
      return m_pWrapped;
    }

    private unsafe void DestroyWrapped()
    {
      // An owned pointer is left alone, because its owner controls the native lifetime.
      if (m_owner == null)
      {
        CMatSteel* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          NativeMethods.Pellenex_Data_Design_CMatSteel_destructor(wrapped);
          // The size passed to delete must match the native allocation of this type.
          NativeMethods.delete((void*)wrapped, 2032UL);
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
