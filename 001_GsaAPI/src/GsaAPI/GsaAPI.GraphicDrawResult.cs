/*
 * Wraps a native draw result and exposes its lines as a read-only collection. ContainerHelper.exw
 * builds that collection from the result pointer viewed as std.mz and is also given this wrapper.
 * A result without an owner is released by a single bsw call with argument 1, with no separate
 * delete, and the pointer is then cleared so later disposal returns early.
 */
using System;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class GraphicDrawResultHandle : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.GraphicDrawResult* m_pWrapped;

    internal unsafe Pellenex.GraphicDrawResult* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // An owner being set means bsw is never called from this wrapper.
      if (this.m_owner != null)
        return;
      Pellenex.GraphicDrawResult* result = this.m_pWrapped;
      if (result == null)
        return;
      Module1.bsw(result, 1U);
      this.m_pWrapped = null;
    }

    ~GraphicDrawResultHandle()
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

  public class GraphicDrawResult : GraphicDrawResultHandle
  {
    public unsafe ReadOnlyCollection<Line> Lines
    {
      get
      {
        // This getter has no KeepAlive of its own; the wrapper is instead passed to exw as an
        // argument.
        return ContainerHelper.exw((std.mz*) this.Wrapped(), this);
      }
    }
  }
}
