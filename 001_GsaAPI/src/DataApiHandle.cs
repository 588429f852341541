using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

/// <summary>
/// Single-owner holder for a native DataApi: whatever it holds is destroyed on dispose, finalize or
/// replacement.
/// </summary>
internal class DataApiHandle : IDisposable
{
  private unsafe Pellenex.DataApi* _ptr;

  public unsafe DataApiHandle()
    : base()
  {
    _ptr = null;
  }

  ~DataApiHandle()
  {
    Dispose(false);
  }

  private unsafe void ReleasePointer()
  {
    Pellenex.DataApi* ptr = _ptr;
    if (ptr != null)
    {
      NativeMethods.DataApi_DataApi_destructor_0(ptr);
      // Delete assumes the pointer came from native new; a pointer from any other allocator must
      // not be attached.
      NativeMethods.delete((void*)ptr, 48UL);
      _ptr = null;
    }
    GC.KeepAlive(this);
  }

  [SpecialName]
  public unsafe DataApiHandle op_Assign(Pellenex.DataApi* t)
  {
    // Assigning a pointer releases the one previously held, unless it is the same pointer.
    Attach(t);
    return this;
  }

  public unsafe Pellenex.DataApi* GetPointer() { return _ptr; }

  public static unsafe implicit operator Pellenex.DataApi*(DataApiHandle an) { return an._ptr; }

  ///<summary>Set wrapped object to t, deleting any currently wrapped object that this has.  It is assumed the caller has allocated the memory
  ///through C++ because the destructor will be via a delete call.</summary>
  public unsafe void Attach(Pellenex.DataApi* t)
  {
    // A null argument is ignored, so Attach(null) neither clears nor frees the current pointer.
    if (t != null)
    {
      Pellenex.DataApi* ptr;
      Pellenex.DataApi* ptr2 = _ptr;
      // Re-attaching the same pointer must not destroy it, or _ptr would be left dangling.
      if ((IntPtr)ptr2 != (IntPtr)t)
      {
        ptr = ptr2;
        if (ptr != null)
        {
          NativeMethods.DataApi_DataApi_destructor_0(ptr);
          NativeMethods.delete((void*)ptr, 48UL);
        }
        _ptr = t;
      }
    }
  }

  protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean disposing)
  {
    ReleasePointer();
  }

  public void Dispose()
  {
    Dispose(true);
    GC.SuppressFinalize(this);
    GC.KeepAlive(this);
  }
}
