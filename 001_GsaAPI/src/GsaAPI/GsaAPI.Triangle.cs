/*
 * Wraps a native triangle primitive and exposes its colour. The pointer is stored with an optional
 * owner object. Only a triangle without an owner is deleted on Dispose or finalization, and
 * clearing the pointer afterwards makes any repeat call return early.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public class TriangleHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Triangle* m_pWrapped;

    internal unsafe Pellenex.Triangle* Wrapped()
    {
      return this.m_pWrapped;
    }

    internal unsafe TriangleHandle(Pellenex.Triangle* wrapped, object owner)
    {
      this.m_owner = owner;
      this.m_pWrapped = wrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // An owned triangle is never deleted by this wrapper.
      if (this.m_owner != null)
        return;
      Pellenex.Triangle* triangle = this.m_pWrapped;
      if (triangle == null)
        return;
      Module1.delete((void*) triangle, 104UL);
      this.m_pWrapped = null;
    }

    ~TriangleHandle()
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

  public class Triangle : TriangleHandle
  {
    internal unsafe Triangle(Pellenex.Triangle* triangle, object owner)
      : base(triangle, owner)
    {
    }

    public unsafe ValueType Colour
    {
      get
      {
        // The triangle pointer is reinterpreted as a COLORREF pointer, so the first four bytes of
        // the native triangle supply the colour that is converted and boxed.
        ValueType valueType = (ValueType) Convert.COLORREFtoColour((uint*) this.Wrapped());
        GC.KeepAlive((object) this);
        return valueType;
      }
    }
  }
}
