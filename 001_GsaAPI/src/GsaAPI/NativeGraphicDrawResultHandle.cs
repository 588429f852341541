using System;

namespace GsaAPI
{
  /// <summary>
  /// Holds a native draw result, freed through its own deleting destructor rather than Delete, and
  /// only when unowned.
  /// </summary>
  public class NativeGraphicDrawResultHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.GraphicDrawResult* m_pWrapped;

    internal unsafe Pellenex.GraphicDrawResult* Wrapped()
    {
      return m_pWrapped;
    }

    ~NativeGraphicDrawResultHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.GraphicDrawResult* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          // Passing 1 asks the destructor to also free the memory.
          wrapped->ScalarDeletingDestructor(1u);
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
