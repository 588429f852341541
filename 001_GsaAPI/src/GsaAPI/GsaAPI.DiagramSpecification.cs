/*
 * Wraps a native diagram specification and exposes its list definition as a string. Dispose and
 * the finalizer both call fsy to handle the native object. Dispose also suppresses finalization,
 * so after an explicit Dispose, fsy is not called a second time by the finalizer.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class DiagramSpecificationHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.DiagramSpecification* m_pWrapped;

    internal unsafe Pellenex.DiagramSpecification* Wrapped()
    {
      return this.m_pWrapped;
    }

    internal unsafe DiagramSpecificationHandle(Pellenex.DiagramSpecification* wrapped, object owner)
    {
      this.m_owner = owner;
      this.m_pWrapped = wrapped;
    }

    ~DiagramSpecificationHandle()
    {
      this.Dispose(false);
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.fsy();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
      GC.KeepAlive((object) this);
    }
  }

  public class DiagramSpecification : DiagramSpecificationHandle
  {
    public DiagramSpecification()
    {
    }

    internal unsafe DiagramSpecification(Pellenex.DiagramSpecification* specification, object owner)
      : base(specification, owner)
    {
    }

    public unsafe string ListDefinition
    {
      get
      {
        // The specification pointer is viewed as Pellenex.ak for djv, and the returned characters
        // are copied into a new managed string. The result therefore stays valid after the native
        // object goes away.
        string str = new string(Module1.djv((Pellenex.ak*) this.Wrapped()));
        GC.KeepAlive((object) this);
        return str;
      }
    }
  }
}
