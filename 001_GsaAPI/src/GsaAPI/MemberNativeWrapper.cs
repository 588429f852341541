using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native member. It frees the member only when there is no owner. Owned members belong
    /// to the model.
    /// </summary>
    public class MemberNativeWrapper: SidAblility, IDisposable
    {
        private object m_owner;
        private unsafe Pellenex.Data.CMember* m_pWrapped;

        private unsafe void DestroyNative()
        {
            if ((m_owner == null))
            {
                Pellenex.Data.CMember* pOwned = m_pWrapped;
                if ((pOwned != null))
                {
                    Pellenex.Data.CMember* pDel = pOwned;
                    // The native teardown call runs before the memory is freed.
                    Module1.dsy(pDel);
                    // The size passed to delete has to match the size of the native member
                    // allocation.
                    Module1.delete(((void*)(pOwned)), ((ulong)(2640L)));
                    m_pWrapped = null;
                }
            }

        }

        private void FinalizeNative()
        {
            this.DestroyNative();
        }
        /// <summary>
        /// Disposal and finalization free the member in the same way.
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

        ~MemberNativeWrapper()
        {
            this.Dispose(false);
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization stops the member from being released a second time.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }

        internal unsafe Pellenex.Data.CMember* Wrapped()
        {
            return this.m_pWrapped;
        }
    }
}
