using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native offset. The wrapper frees it only when it was created without an owner. With
    /// an owner set, the owner's native object holds the offset, so this wrapper never frees it.
    /// </summary>
    public class NativeObjectBase: IDisposable
    {
        private object m_owner;
        private unsafe Pellenex.Data.COffset* m_pWrapped;

        /// <summary>
        /// Owned objects are freed once, and the pointer is nulled afterwards so that a second call
        /// does nothing.
        /// </summary>
        private unsafe void DestroyNative()
        {
            if ((m_owner == null))
            {
                Pellenex.Data.COffset* pOwned = m_pWrapped;
                if ((pOwned != null))
                {
                    // The size passed to delete has to match the size of the native allocation.
                    Module1.delete(((void*)(pOwned)), ((ulong)(64L)));
                    m_pWrapped = null;
                }
            }

        }

        private void FinalizeNative()
        {
            this.DestroyNative();
        }

        ~NativeObjectBase()
        {
            this.FinalizeNative();
        }
        /// <summary>
        /// Both branches free the same way, so disposal and finalization take the same path.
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

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization stops a second release of a pointer that has already been
            // freed.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }

        internal unsafe Pellenex.Data.COffset* Wrapped()
        {
            return this.m_pWrapped;
        }

        internal unsafe NativeObjectBase(Pellenex.Data.COffset* wrapped, object owner)
        {
            this.m_owner = owner;
            this.m_pWrapped = wrapped;
        }
    }
}
