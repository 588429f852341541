using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns a native triangle only when no owner was given; it is freed without a Destroy call.
  /// </summary>
  public class NativeTriangleHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Triangle* m_pWrapped;

    internal unsafe Pellenex.Triangle* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeTriangleHandle(Pellenex.Triangle* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeTriangleHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Triangle* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          NativeModule.Delete((void*)wrapped, 104UL);
          // Nulling the pointer keeps repeated disposal from freeing it twice.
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
