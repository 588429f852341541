using System;

namespace GsaAPI
{
  public partial class NativeGraphicSpecificationHandle : IDisposable
  {
    /// <summary>
    /// The owner reference keeps the owning object alive and marks the native specification as not
    /// ours to free.
    /// </summary>
    private object m_owner;
    private unsafe Pellenex.GraphicSpecification* m_pWrapped;

    internal unsafe Pellenex.GraphicSpecification* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe NativeGraphicSpecificationHandle(Pellenex.GraphicSpecification* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Releases the native specification if the handle was not disposed.
    /// </summary>
    ~NativeGraphicSpecificationHandle()
    {
      Dispose(false);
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
