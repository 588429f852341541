/*
 * Wraps a native grid line and exposes its label and whether it is a straight line or an arc. Both
 * values are read from the native object on each access. A grid line without an owner is cleaned
 * up through djl on its named-entity view and then deleted, and its pointer is then cleared.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class GridLineHandle : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.CGridLine* m_pWrapped;

    internal unsafe Pellenex.Data.CGridLine* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      if (this.m_owner != null)
        return;
      Pellenex.Data.CGridLine* gridLine = this.m_pWrapped;
      if (gridLine == null)
        return;
      // djl runs on the named-entity view before delete, while the memory is still valid.
      Module1.djl((Pellenex.NamedEntity*) gridLine);
      Module1.delete((void*) gridLine, 344UL);
      this.m_pWrapped = null;
    }

    ~GridLineHandle()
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

  public class GridLine : GridLineHandle
  {
    internal unsafe GridLine(Pellenex.Data.CGridLine* gridLine, object owner)
      : base(gridLine, owner)
    {
    }

    public unsafe string Label
    {
      get
      {
        // The label is the native entity name, copied into a new managed string.
        string str = new string(Module1.djv(Module1.djt((Pellenex.NamedEntity*) this.Wrapped())));
        GC.KeepAlive((object) this);
        return str;
      }
    }

    public unsafe GridLineShape Shape
    {
      get
      {
        // ebj is called on the line viewed as a BaseEntity, with arguments 0 and 1. A zero result
        // gives Line and any other result gives Arc; for example, a result of 2 yields Arc.
        if ((int) Module1.ebj((Pellenex.BaseEntity*) this.Wrapped(), 0, 1U) == 0)
        {
          GC.KeepAlive((object) this);
          return GridLineShape.Line;
        }
        GC.KeepAlive((object) this);
        return GridLineShape.Arc;
      }
    }
  }
}
