/*
 * Wraps a pointer to native section analysis data and an owner reference. Disposal or finalization
 * frees that data only when the owner is null. Dispose and the finalizer both go through
 * Dispose(bool) to ReleaseWrapped, which sets the pointer to null so later calls do nothing.
 */
using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native section analysis data wrapped by a section modifier.
  /// </summary>
  public unsafe partial class SectionAnalysisBase : SidAblility, IDisposable
  {
    private object m_owner;
    private Pellenex.Data.CSecAnalysis* m_pWrapped;

    internal Pellenex.Data.CSecAnalysis* Wrapped()
    {
      return m_pWrapped;
    }

    // The native data is only released when no owner holds it.
    private void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CSecAnalysis* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CSecAnalysis.Destroy(wrapped);
          NativeHeap.Delete(wrapped, 336);
          m_pWrapped = null;
        }
      }
    }

    protected virtual void Dispose(bool disposing)
    {
      ReleaseWrapped();
    }

    ~SectionAnalysisBase()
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
