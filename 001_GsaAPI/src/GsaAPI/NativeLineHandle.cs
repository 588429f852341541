using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns a native line only when no owner was given; the line is freed without a Destroy call.
  /// </summary>
  public class NativeLineHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Line* m_pWrapped;

    internal unsafe Pellenex.Line* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeLineHandle(Pellenex.Line* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeLineHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Line* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          NativeModule.Delete((void*)wrapped, 72UL);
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
