namespace GsaAPI
{
    using Pellenex;
    using System;
    using System.Runtime.InteropServices;

    public unsafe partial class NodalRestraintBase : IDisposable
    {
        /// <summary>
        /// With an owner, the flags live inside the owner's native data and must not be freed here.
        /// </summary>
        private object m_owner;
        private Pellenex.Vbool6* m_pWrapped;

        /// <summary>
        /// The owner is stored so that release can tell a borrowed pointer from an owned one.
        /// </summary>
        internal NodalRestraintBase(Pellenex.Vbool6* wrapped, object owner)
        {
            m_owner = owner;
            m_pWrapped = wrapped;
        }

        ~NodalRestraintBase()
        {
            Dispose(false);
        }

        internal Pellenex.Vbool6* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the six flags only when no owner holds them.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Vbool6* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    // 6 bytes, one per restraint flag; no destructor is called before the free.
                    NativeHeap.Delete((void*) wrapped, 6UL);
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

    /// <summary>
    /// Six restraint flags: indices 0 to 2 are X, Y and Z, and indices 3 to 5 are XX, YY and ZZ.
    /// </summary>
    public unsafe class NodalRestraint : NodalRestraintBase
    {
        public NodalRestraint()
        {
        }

        internal NodalRestraint(Pellenex.Vbool6* restraint, object owner) : base(restraint, owner)
        {
        }

        public bool X
        {
            // Marshals each flag as a one-byte bool.
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(0, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(0);
                GC.KeepAlive(this);
                return flag;
            }
        }

        public bool Y
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(1, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(1);
                GC.KeepAlive(this);
                return flag;
            }
        }

        public bool Z
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(2, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(2);
                GC.KeepAlive(this);
                return flag;
            }
        }

        public bool XX
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(3, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(3);
                GC.KeepAlive(this);
                return flag;
            }
        }

        public bool YY
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(4, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(4);
                GC.KeepAlive(this);
                return flag;
            }
        }

        public bool ZZ
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetValue(5, value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = this.Wrapped()->GetValue(5);
                GC.KeepAlive(this);
                return flag;
            }
        }
    }
}
