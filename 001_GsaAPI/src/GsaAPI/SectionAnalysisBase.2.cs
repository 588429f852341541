using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    public partial class SectionAnalysisBase : SidAblility, IDisposable
    {
        /// <summary>
        /// A non-null owner marks the native analysis object as belonging to someone else, and
        /// ReleaseNative then leaves it alone.
        /// </summary>
        private object m_owner;
        private unsafe CSecAnalysis* m_pWrapped;

        internal unsafe CSecAnalysis* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native analysis only when this wrapper owns it. The pointer is set to null
        /// afterwards, so repeated release calls do nothing.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            if (m_owner == null)
            {
                CSecAnalysis* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    Function.Fsdestroy_SecAnalysis(wrapped);
                    // The size passed to Fsdelete must match the native allocation size.
                    Function.Fsdelete((void*) wrapped, 200UL);
                    m_pWrapped = null;
                }
            }
        }

        ~SectionAnalysisBase()
        {
            Dispose(false);
        }

        protected virtual void Dispose(bool disposing)
        {
            ReleaseNative();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
