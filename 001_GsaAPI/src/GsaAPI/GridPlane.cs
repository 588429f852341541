namespace GsaAPI
{
    using Pellenex.Data;
    using System;
    using System.Runtime.InteropServices;

    public unsafe partial class GridPlaneBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CGridPlane* m_pWrapped;

        /// <summary>
        /// Finalizer fallback for wrappers that were never disposed.
        /// </summary>
        ~GridPlaneBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CGridPlane* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native grid plane only when this wrapper has no owner; an owned plane is left
        /// to its owner.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CGridPlane* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // Size passed here must match the native grid plane allocation.
                    NativeHeap.Delete((void*) wrapped, 208UL);
                    // Null after release so repeated disposal does nothing.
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
    /// Wrapper over one native grid plane; each property reads or writes the native object
    /// directly.
    /// </summary>
    public unsafe class GridPlane : GridPlaneBase
    {
        public GridPlane()
        {
        }

        /// <summary>
        /// With a non-null owner, disposing this wrapper leaves the native plane in place.
        /// </summary>
        internal GridPlane(Pellenex.Data.CGridPlane* gridPlane, object owner) : base(gridPlane, owner)
        {
        }

        public bool IsStoreyType
        {
            // Marshals the storey flag as a one-byte bool.
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this.Wrapped()->SetStoreyType(value);
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool storeyType = this.Wrapped()->GetStoreyType();
                GC.KeepAlive(this);
                return storeyType;
            }
        }

        public int AxisProperty
        {
            get
            {
                int texInd = this.Wrapped()->GetAxis();
                GC.KeepAlive(this);
                return texInd;
            }
            set
            {
                this.Wrapped()->SetAxis(value);
                GC.KeepAlive(this);
            }
        }

        public double Elevation
        {
            get
            {
                double elevation = this.Wrapped()->GetElevation();
                GC.KeepAlive(this);
                return elevation;
            }
            set
            {
                this.Wrapped()->SetElevation(value);
                GC.KeepAlive(this);
            }
        }

        public double ToleranceBelow
        {
            get
            {
                // Below and above tolerances are stored separately and selected by the level
                // argument.
                double tolerance = this.Wrapped()->GetTolerance(Pellenex.Data.Level.kBelow);
                GC.KeepAlive(this);
                return tolerance;
            }
            set
            {
                this.Wrapped()->SetTolerance(Pellenex.Data.Level.kBelow, value);
                GC.KeepAlive(this);
            }
        }

        public double ToleranceAbove
        {
            get
            {
                double tolerance = this.Wrapped()->GetTolerance(Pellenex.Data.Level.kAbove);
                GC.KeepAlive(this);
                return tolerance;
            }
            set
            {
                this.Wrapped()->SetTolerance(Pellenex.Data.Level.kAbove, value);
                GC.KeepAlive(this);
            }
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
