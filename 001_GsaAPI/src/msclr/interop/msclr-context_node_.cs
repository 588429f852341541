/*
 * Support types for native string marshalling. Each type holds unmanaged memory and frees it on
 * Dispose or finalization. context_node_base is the shared base of these holders, and its static
 * flag defaults to true. UnicodeStringMarshaler copies a managed string into HGlobal memory as
 * UTF-16 and writes the pointer into the caller's slot.
 */
using System;
using System.Runtime.InteropServices;

namespace msclr.interop
{
  // base class dummy type for detecting context objects
  internal class context_node_base
  {
    public context_node_base()
    {
    }

    /// <summary>
    /// Static flag that starts as true; nothing in these files reads it.
    /// </summary>
    public static bool _Needs_Context = true;
  }

  // Holds a native ANSI string and frees it when disposed.
  internal unsafe class AnsiStringHolder : context_node_base, IDisposable
  {
    private sbyte* _ptr;

    protected virtual void Dispose(bool disposing)
    {
      // Frees the held array through NativeHeap on both the Dispose and finalizer paths.
      NativeHeap.DeleteArray(_ptr);
      GC.KeepAlive(this);
    }

    ~AnsiStringHolder()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  // Copies a managed string to unmanaged memory as Unicode and frees it when disposed.
  internal unsafe class UnicodeStringMarshaler : context_node_base, IDisposable
  {
    private IntPtr _ip;

    /// <summary>
    /// The pointer written to *_to_object stays valid only until this object is disposed or
    /// finalized. A null input string gives IntPtr.Zero, so the caller receives a null pointer.
    /// </summary>
    public UnicodeStringMarshaler(char** _to_object, string _from_object)
    {
      _ip = Marshal.StringToHGlobalUni(_from_object);
      *_to_object = (char*)_ip.ToPointer();
      GC.KeepAlive(this);
    }

    private void FreeString()
    {
      // Skips freeing when nothing was allocated, as happens for a null input string.
      if (_ip != IntPtr.Zero)
      {
        Marshal.FreeHGlobal(_ip);
      }
      GC.KeepAlive(this);
    }

    protected virtual void Dispose(bool disposing)
    {
      FreeString();
    }

    ~UnicodeStringMarshaler()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}
