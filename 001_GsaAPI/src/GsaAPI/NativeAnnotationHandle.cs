using System;

namespace GsaAPI
{
  /// <summary>
  /// Owns a native annotation only when no owner was given; Destroy runs before its memory is
  /// freed.
  /// </summary>
  public class NativeAnnotationHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Annotation* m_pWrapped;

    internal unsafe Pellenex.Annotation* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeAnnotationHandle(Pellenex.Annotation* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees unowned native memory if the handle was not disposed.
    /// </summary>
    ~NativeAnnotationHandle()
    {
      Dispose(false);
    }

    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        Pellenex.Annotation* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          wrapped->Destroy();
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
