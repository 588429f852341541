/*
 * Wraps a native annotation and exposes its colour. An optional owner object decides whether this
 * wrapper frees the annotation. Without an owner, Dispose or the finalizer runs dzx on it, deletes
 * it, and clears the pointer so the release happens once.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public class AnnotationHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Annotation* m_pWrapped;

    internal unsafe Pellenex.Annotation* Wrapped()
    {
      return this.m_pWrapped;
    }

    internal unsafe AnnotationHandle(Pellenex.Annotation* wrapped, object owner)
    {
      this.m_owner = owner;
      this.m_pWrapped = wrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // With an owner present, neither dzx nor delete is called from here.
      if (this.m_owner != null)
        return;
      Pellenex.Annotation* annotation = this.m_pWrapped;
      if (annotation == null)
        return;
      // dzx must run before delete, while the annotation's memory is still valid.
      Module1.dzx(annotation);
      Module1.delete((void*) annotation, 72UL);
      this.m_pWrapped = null;
    }

    ~AnnotationHandle()
    {
      this.Dispose(false);
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.ReleaseWrapped();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
      GC.KeepAlive((object) this);
    }
  }

  public class Annotation : AnnotationHandle
  {
    internal unsafe Annotation(Pellenex.Annotation* _annotation, object owner)
      : base(_annotation, owner)
    {
    }

    public unsafe ValueType Colour
    {
      get
      {
        // The annotation pointer is read as a COLORREF, so the colour comes from the first four
        // bytes of the native object. It is converted and boxed as ValueType.
        ValueType valueType = (ValueType) Convert.COLORREFtoColour((uint*) this.Wrapped());
        GC.KeepAlive((object) this);
        return valueType;
      }
    }
  }
}
