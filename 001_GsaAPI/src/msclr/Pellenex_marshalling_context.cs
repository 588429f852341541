using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Pellenex;
using Pellenex.Data;

namespace msclr
{
  namespace interop
  {
    /// <summary>Internal class specific to C++/CLI; you will not interact with it.</summary>
    internal class context_node_base
    {
      public context_node_base() : base() {}
      /// <summary>Internal; you will not interact with this</summary>
      public static Boolean _Needs_Context = true;
    }

    /// <summary>
    /// Collects marshalling nodes and disposes them all together, freeing the native strings they
    /// made.
    /// </summary>
    internal class marshal_context : IDisposable
    {
      internal readonly LinkedList<Object> _clean_up_list = new LinkedList<Object>();

      public unsafe marshal_context()
        : base()
      {
      }

      private void CleanUp()
      {
        IDisposable that;
        LinkedList<Object>.Enumerator enumerator = _clean_up_list.GetEnumerator();
        // Disposes only the entries that implement IDisposable; an empty list does nothing.
        if (enumerator.MoveNext())
        do
        {
          that = enumerator.Current as IDisposable;
          if (that != null)
          {
            that.Dispose();
          }
        } while (enumerator.MoveNext());
        GC.KeepAlive(this);
      }

      protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean disposing)
      {
        // Cleanup runs only on explicit Dispose; there is no finalizer, so an undisposed context
        // relies on each node's own finalizer.
        if (disposing)
        {
          CleanUp();
        }
      }

      public void Dispose()
      {
        Dispose(true);
        GC.SuppressFinalize(this);
        GC.KeepAlive(this);
      }
    }

    internal class UnicodeStringMarshaller : context_node_base, IDisposable
    {
      private IntPtr _ip;

      /// <summary>
      /// The caller gets a pointer into HGlobal memory that stays valid only until this object is
      /// disposed or finalized.
      /// </summary>
      public unsafe UnicodeStringMarshaller(Char** _to_object, String _from_object)
      {
        IntPtr ip = Marshal.StringToHGlobalUni(_from_object);
        _ip = ip;
        *_to_object = (Char*)_ip.ToPointer();
        GC.KeepAlive(this);
      }

      ~UnicodeStringMarshaller()
      {
        Dispose(false);
      }

      private void FreeString()
      {
        // A zero handle is skipped, so a failed or empty allocation is never freed.
        if (_ip != IntPtr.Zero)
        {
          Marshal.FreeHGlobal(_ip);
        }
        GC.KeepAlive(this);
      }

      protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean disposing)
      {
        FreeString();
      }

      public void Dispose()
      {
        Dispose(true);
        GC.SuppressFinalize(this);
        GC.KeepAlive(this);
      }
    }

    internal class AnsiStringMarshaller : context_node_base, IDisposable
    {
      private unsafe SByte* _ptr;

      ~AnsiStringMarshaller()
      {
        Dispose(false);
      }

      private unsafe void FreeString()
      {
        // The pointer is handed to the native free without a null check here.
        NativeMethods.msclr_interop_FreeNativeString((void*)_ptr);
        GC.KeepAlive(this);
      }

      protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean disposing)
      {
        FreeString();
      }

      public void Dispose()
      {
        Dispose(true);
        GC.SuppressFinalize(this);
        GC.KeepAlive(this);
      }
    }
  }
}
