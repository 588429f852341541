/*
 * Wraps a native line primitive and exposes its colour. The constructor stores the pointer
 * together with an optional owner object. Only a line without an owner is deleted, on Dispose or
 * finalization, and the pointer is then cleared so the release happens once.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public class LineHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Line* m_pWrapped;

    internal unsafe Pellenex.Line* Wrapped()
    {
      return this.m_pWrapped;
    }

    internal unsafe LineHandle(Pellenex.Line* wrapped, object owner)
    {
      this.m_owner = owner;
      this.m_pWrapped = wrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // A non-null owner leaves the native line untouched by this wrapper.
      if (this.m_owner != null)
        return;
      Pellenex.Line* line = this.m_pWrapped;
      if (line == null)
        return;
      Module1.delete((void*) line, 72UL);
      this.m_pWrapped = null;
    }

    ~LineHandle()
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

  public class Line : LineHandle
  {
    internal unsafe Line(Pellenex.Line* line, object owner)
      : base(line, owner)
    {
    }

    public unsafe ValueType Colour
    {
      get
      {
        // The line pointer itself is passed as a COLORREF pointer, so the colour comes from the
        // first four bytes of the native line. It is converted and then boxed as ValueType.
        ValueType valueType = (ValueType) Convert.COLORREFtoColour((uint*) this.Wrapped());
        GC.KeepAlive((object) this);
        return valueType;
      }
    }
  }
}
