using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using CDesignTask = Pellenex.CDesignTask;

namespace GsaAPI
{
  /// <summary>
  /// Wraps a native design task pointer; an owner object means the owner keeps the native memory
  /// and this wrapper never frees it.
  /// </summary>
  public class DesignTaskWrapper : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe CDesignTask* m_pWrapped;
    internal unsafe CDesignTask* Wrapped()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Leaves the pointer null, so Dispose does nothing for such an instance.
    /// </summary>
    internal DesignTaskWrapper()
    {
    }

    internal unsafe DesignTaskWrapper(CDesignTask* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees the task only when unowned, then nulls the pointer so a repeated release is skipped.
    /// </summary>
    private unsafe void Dispose_Immediate()
    {
      if (m_owner == null)
      {
        CDesignTask* _ptr;
        if ((_ptr = m_pWrapped) != null)
        {
          var _ptr1 = _ptr;
          Module1.dsr(_ptr1);
          // This size matches the 904-byte layout declared on CDesignTask; change both together.
          Module1.delete(_ptr1, 904uL);
          m_pWrapped = null;
        }
      }
    }

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      Dispose_Immediate();
    }

    ~DesignTaskWrapper()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      // KeepAlive stops the finalizer from running while the native delete is still in progress.
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

#if DESIGNTASK_SECOND_COPY // DesignTask is built from MemberClasses.cs
  /// <summary>
  /// Represents a design task.
  /// </summary>
  // Wrap Pellenex.CDesignTask
  public class DesignTask : DesignTaskWrapper
  {
    internal DesignTask()
    {
    }

    internal unsafe DesignTask(CDesignTask* designTask, object owner)
      : base(designTask, owner)
    {
    }

    /// <summary>
    /// Gets the task name/id.
    /// </summary>
    public unsafe string TaskName
    {
      get
      {
        // The native name is copied into a managed string before KeepAlive ends the lifetime
        // guarantee.
        string _str = new string(Module1.dkl((ATL.AtlBlock8*)Module1.dki((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return _str;
      }
    }
  }
#endif
}

namespace Pellenex
{
  /// <summary>
  /// Opaque layout sized to the native object; only the size and the destroy call are used from
  /// managed code.
  /// </summary>
  [StructLayout(LayoutKind.Sequential, Size = 904)]
  [NativeCppClass]
  [UnsafeValueType]
  internal partial struct CDesignTask
  {
    private long _data;

    [SpecialName]
    public static unsafe void Destroy(CDesignTask* task)
    {
      Module1.dsr(task);
    }

    [StructLayout(LayoutKind.Sequential, Size = 80)]
    [CLSCompliant(false)]
    [NativeCppClass]
    public struct Conc2D
    {
      private long _data;
    }

    [StructLayout(LayoutKind.Sequential, Size = 32)]
    [NativeCppClass]
    [CLSCompliant(false)]
    public struct TaskHistory
    {
      private long _data;
    }
  }
}
