/*
 * Wraps a pointer to native titles data and an owner reference. The native data is freed on
 * Dispose or finalization only when the owner is null, through Dispose(bool) and ReleaseWrapped.
 * Setting the pointer to null after freeing makes a second release do nothing.
 */
using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native titles data wrapped by <see cref="Titles"/>.
  /// </summary>
  public unsafe class TitlesBase : IDisposable
  {
    private object m_owner;
    private Pellenex.Data.CTitles* m_pWrapped;

    /// <summary>
    /// Pass a non-null owner when the native titles belong to someone else; a null owner makes this
    /// object free them on Dispose.
    /// </summary>
    internal TitlesBase(Pellenex.Data.CTitles* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal Pellenex.Data.CTitles* Wrapped()
    {
      return m_pWrapped;
    }

    // The native data is only released when no owner holds it.
    private void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CTitles* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CTitles.Destroy(wrapped);
          NativeHeap.Delete(wrapped, 872);
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(bool disposing)
    {
      ReleaseWrapped();
    }

    ~TitlesBase()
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
