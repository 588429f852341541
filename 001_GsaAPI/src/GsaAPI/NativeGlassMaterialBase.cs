using System;
using Pellenex.Data.Design;

namespace GsaAPI
{
  /// <summary>
  /// Owns the native glass material only when no owner was given; otherwise the owner frees it.
  /// </summary>
  public class NativeGlassMaterialBase : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe CMatGlass* m_pWrapped;

    internal unsafe CMatGlass* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeGlassMaterialBase(CMatGlass* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// The finalizer frees the native object if Dispose was never called.
    /// </summary>
    ~NativeGlassMaterialBase()
    {
      Dispose(false);
    }

    /// <summary>
    /// Destroy runs before Delete so the object's own contents are released before its block is
    /// freed.
    /// </summary>
    private unsafe void ReleaseWrapped()
    {
      if (m_owner == null)
      {
        CMatGlass* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          wrapped->Destroy();
          NativeModule.Delete((void*)wrapped, 2008UL);
          // Clearing the pointer makes a second Dispose or the finalizer do nothing.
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
