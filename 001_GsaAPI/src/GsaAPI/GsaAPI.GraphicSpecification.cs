/*
 * Wraps a native graphic specification and exposes the entities it covers as an EntityList.
 * Dispose and the finalizer both route to fta. An explicit Dispose also suppresses finalization,
 * so fta is not called again from the finalizer afterwards.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class GraphicSpecificationHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.GraphicSpecification* m_pWrapped;

    internal unsafe Pellenex.GraphicSpecification* Wrapped()
    {
      return this.m_pWrapped;
    }

    internal unsafe GraphicSpecificationHandle(Pellenex.GraphicSpecification* wrapped, object owner)
    {
      this.m_owner = owner;
      this.m_pWrapped = wrapped;
    }

    ~GraphicSpecificationHandle()
    {
      this.Dispose(false);
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.fta();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
      GC.KeepAlive((object) this);
    }
  }

  public class GraphicSpecification : GraphicSpecificationHandle
  {
    public GraphicSpecification()
    {
    }

    internal unsafe GraphicSpecification(Pellenex.GraphicSpecification* specification, object owner)
      : base(specification, owner)
    {
    }

    public unsafe EntityList Entities
    {
      get
      {
        // brt produces the managed entity list from the specification pointer viewed as a
        // CEntList. KeepAlive keeps this wrapper reachable until that call returns.
        EntityList entityList = (EntityList) Module1.brt((Pellenex.Data.CEntList*) this.Wrapped());
        GC.KeepAlive((object) this);
        return entityList;
      }
    }
  }
}
