/*
 * Wraps a pointer to native timber material data and an owner reference. Dispose and finalization
 * free that data only when the owner is null. Both paths go through Dispose(bool) to
 * ReleaseWrapped, and the pointer is set to null after freeing so a repeat call does nothing.
 */
using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native timber material data wrapped by a timber material.
  /// </summary>
  public unsafe partial class TimberMaterialBase : SidAblility, IDisposable
  {
    private object m_owner;
    private Pellenex.Data.Design.CMatTimber* m_pWrapped;

    internal Pellenex.Data.Design.CMatTimber* Wrapped()
    {
      return m_pWrapped;
    }

    // The native data is only released when no owner holds it.
    private void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Data.Design.CMatTimber* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.Design.CMatTimber.Destroy(wrapped);
          NativeHeap.Delete(wrapped, 3608);
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(bool disposing)
    {
      ReleaseWrapped();
    }

    ~TimberMaterialBase()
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
