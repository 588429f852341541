namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    public unsafe partial class GridPointLoadBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CGridPointLoad* m_pWrapped;

        /// <summary>
        /// Finalizer fallback when Dispose was not called.
        /// </summary>
        ~GridPointLoadBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CGridPointLoad* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Releases the native point load only when no owner holds it.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CGridPointLoad* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // Size passed here must match the native point load allocation.
                    NativeHeap.Delete((void*) wrapped, 272UL);
                    // Nulling the pointer makes later releases no-ops.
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
    /// Wrapper over one grid point load; case, axis, surface and direction go through the native
    /// grid load base.
    /// </summary>
    public unsafe class GridPointLoad : GridPointLoadBase
    {
        public GridPointLoad()
        {
        }

        internal GridPointLoad(Pellenex.Data.CGridPointLoad* gridPointLoad, object owner) : base(gridPointLoad, owner)
        {
        }


        public int AxisProperty
        {
            get
            {
                int axisProperty = CGridLoadBase.GetAxisProperty((CGridLoadBase*) Wrapped());
                GC.KeepAlive(this);
                return axisProperty;
            }
            set
            {
                CGridLoadBase.SetAxisProperty((CGridLoadBase*) Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public int Case
        {
            get
            {
                int numCase = CGridLoadBase.GetCase((CGridLoadBase*) Wrapped());
                GC.KeepAlive(this);
                return numCase;
            }
            set
            {
                CGridLoadBase.SetCase((CGridLoadBase*) Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public int GridSurface
        {
            get
            {
                int surface = CGridLoadBase.GetSurface((CGridLoadBase*) Wrapped());
                GC.KeepAlive(this);
                return surface;
            }
            set
            {
                CGridLoadBase.SetSurface((CGridLoadBase*) Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public GsaAPI.Direction Direction
        {
            get
            {
                GsaAPI.Direction direction = (GsaAPI.Direction) CGridLoadBase.GetDirection((CGridLoadBase*) Wrapped());
                GC.KeepAlive(this);
                return direction;
            }
            set
            {
                // Only X, Y and Z are accepted; other directions throw and leave the native load
                // unchanged.
                switch (value)
                {
                    case GsaAPI.Direction.X:
                    case GsaAPI.Direction.Y:
                    case GsaAPI.Direction.Z:
                        CGridLoadBase.SetDirection((CGridLoadBase*) Wrapped(), (Pellenex.Direction) value);
                        GC.KeepAlive(this);
                        return;
                }
                throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
            }
        }

        public double Value
        {
            get
            {
                double num = Wrapped()->GetValue();
                GC.KeepAlive(this);
                return num;
            }
            set
            {
                Wrapped()->SetValue(value);
                GC.KeepAlive(this);
            }
        }

        public double X
        {
            get
            {
                // Reads the X value through a pointer into the native object; the wrapper must not
                // have been released.
                double d = *((double*) this.Wrapped()->GetXPtr());
                GC.KeepAlive(this);
                return d;
            }
        }
        public string Name
        {
            get
            {
                // Copies the native name into a managed string.
                string str = new string(base.Wrapped()->GetName());
                GC.KeepAlive(this);
                return str;
            }
        }
    }
}
