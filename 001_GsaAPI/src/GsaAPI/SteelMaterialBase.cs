/*
 * Wraps a pointer to native steel material data and an owner reference. The native data is freed
 * only when the owner is null. Dispose and the finalizer share Dispose(bool) and ReleaseWrapped,
 * which sets the pointer to null after freeing so the data is released at most once.
 */
using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native steel material data wrapped by a steel material.
  /// </summary>
  public unsafe partial class SteelMaterialBase : SidAblility, IDisposable
  {
    private object m_owner;
    private Pellenex.Data.Design.CMatSteel* m_pWrapped;

    internal Pellenex.Data.Design.CMatSteel* Wrapped()
    {
      return m_pWrapped;
    }

    // The native data is only released when no owner holds it.
    private void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Data.Design.CMatSteel* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.Design.CMatSteel.Destroy(wrapped);
          NativeHeap.Delete(wrapped, 3632);
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(bool disposing)
    {
      ReleaseWrapped();
    }

    ~SteelMaterialBase()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      // Keeps the wrapper reachable until the release above has completed.
      GC.KeepAlive(this);
    }
  }
}
