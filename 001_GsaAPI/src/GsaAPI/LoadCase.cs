namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    public unsafe partial class LoadCaseBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CLoadCaseTitle* m_pWrapped;

        /// <summary>
        /// Finalizer fallback when Dispose was not called.
        /// </summary>
        ~LoadCaseBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CLoadCaseTitle* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native load case title only when no owner holds it.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CLoadCaseTitle* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    ((Pellenex.NamedEntity*) wrapped)->Destruct();
                    // Size passed here must match the native title allocation.
                    NativeHeap.Delete((void*) wrapped, 192UL);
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

    public unsafe class LoadCase : LoadCaseBase
    {
        public LoadCase()
        {
        }

        internal LoadCase(Pellenex.Data.CLoadCaseTitle* loadCase, object owner) : base(loadCase, owner)
        {
        }

        public string Name
        {
            get
            {
                string str = new string(base.Wrapped()->GetName());
                GC.KeepAlive(this);
                return str;
            }
        }
    }
}
