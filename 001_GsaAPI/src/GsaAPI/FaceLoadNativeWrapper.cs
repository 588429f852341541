using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native face load. It frees the load only when there is no owner. The size passed to
    /// delete must match the native allocation.
    /// </summary>
    public class FaceLoadNativeWrapper: SidAblility, IDisposable
    {
        private object m_owner; private unsafe Pellenex.Data.CFaceLoad *m_pWrapped; internal unsafe Pellenex.Data.CFaceLoad* Wrapped() { return this.m_pWrapped; } private unsafe void DestroyNative() { if ((m_owner == null)) { Pellenex.Data.CFaceLoad* pOwned = m_pWrapped; if ((pOwned != null)) { Pellenex.Data.CFaceLoad* pDel = pOwned; Module1.dvs(pDel); Module1.delete(((void*)(pOwned)), ((ulong)(976L))); m_pWrapped = null; } } } private void FinalizeNative() { this.DestroyNative(); }
        /// <summary>
        /// Disposal and finalization free the load in the same way.
        /// </summary>
        [HandleProcessCorruptedStateExceptions()]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if ((disposing == true))
            {
                this.DestroyNative();
            }
            else
            {
                this.DestroyNative();
            }

        }

        ~FaceLoadNativeWrapper()
        {
            this.Dispose(false);
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization stops the load from being released a second time.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
    }
