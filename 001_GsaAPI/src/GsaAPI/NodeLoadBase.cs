namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    public unsafe partial class NodeLoadBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CNodeLoad* m_pWrapped;

        /// <summary>
        /// Finalizer fallback when Dispose was not called.
        /// </summary>
        ~NodeLoadBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CNodeLoad* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native node load only when no owner holds it.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CNodeLoad* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // Size passed here must match the native node load allocation.
                    NativeHeap.Delete((void*) wrapped, 552UL);
                    // Nulled so repeated disposal does nothing.
                    m_pWrapped = null;
                }
            }
        }

        protected virtual void Dispose(bool disposing)
        {
            ReleaseWrapped();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            // Keeps this object reachable until finalization has been suppressed.
            GC.KeepAlive(this);
        }
    }
}
