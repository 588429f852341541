using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native element. It frees the element only when there is no owner. Owned elements
    /// belong to the model that handed them out.
    /// </summary>
    public partial class ElementNativeWrapper: SidAblility, IDisposable
    {
        private object m_owner;
        private unsafe Pellenex.Data.CElement* m_pWrapped;

        private unsafe void DestroyNative()
        {
            if ((m_owner == null))
            {
                Pellenex.Data.CElement* pOwned = m_pWrapped;
                if ((pOwned != null))
                {
                    Pellenex.Data.CElement* pDel = pOwned;
                    // The native teardown call runs before the memory is freed, so any resources
                    // held inside the element are released first.
                    Module1.dsx(pDel);
                    // The size passed to delete has to match the size of the native element
                    // allocation.
                    Module1.delete(((void*)(pOwned)), ((ulong)(416L)));
                    m_pWrapped = null;
                }
            }

        }

        private void FinalizeNative()
        {
            this.DestroyNative();
        }
        /// <summary>
        /// Disposal and finalization free the element in the same way.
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

        ~ElementNativeWrapper()
        {
            this.Dispose(false);
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization stops the finalizer from releasing the element a second
            // time.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }

        internal unsafe Pellenex.Data.CElement* Wrapped()
        {
            return this.m_pWrapped;
        }

    }
}
