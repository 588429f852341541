namespace GsaAPI
{
    using Pellenex.Data;
    using System;
    using System.Runtime.InteropServices;

    public unsafe partial class GridLineLoadBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CGridLineLoad* m_pWrapped;

        /// <summary>
        /// Runs only when Dispose was never called, since Dispose suppresses finalization; it frees
        /// the native object through the same path.
        /// </summary>
        ~GridLineLoadBase()
        {
            Dispose(false);
        }

        /// <summary>
        /// Returns the raw native pointer, which is null after an owned release; callers
        /// dereference it without checking.
        /// </summary>
        internal Pellenex.Data.CGridLineLoad* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native object only when no owner was given. With an owner, the owner's native
        /// data holds this object and must outlive this wrapper.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CGridLineLoad* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // The byte count passed to Delete must match the native object's allocation
                    // size for this type.
                    NativeHeap.Delete((void*) wrapped, 544UL);
                    // Clearing the pointer makes a second Dispose, or the finalizer after Dispose,
                    // a no-op instead of a double free.
                    m_pWrapped = null;
                }
            }
        }

        /// <summary>
        /// The disposing flag is ignored: only unmanaged memory is released, so the same work is
        /// correct from Dispose and from the finalizer.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            ReleaseWrapped();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            // Keeps this object reachable until SuppressFinalize has returned, so the finalizer
            // cannot run during Dispose.
            GC.KeepAlive(this);
        }
    }

    /// <summary>
    /// Wrapper over one grid line load; shared fields are read through the native grid load base,
    /// line-specific ones through the line load itself.
    /// </summary>
    public unsafe class GridLineLoad : GridLineLoadBase
    {
        public GridLineLoad()
        {
        }

        /// <summary>
        /// A non-null owner means the native load belongs to that object and is not freed when this
        /// wrapper is disposed.
        /// </summary>
        internal GridLineLoad(Pellenex.Data.CGridLineLoad* gridLineLoad, object owner) : base(gridLineLoad, owner)
        {
        }

        public bool IsProjected
        {
            // Marshals the flag as a one-byte bool to match the native boolean.
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                CGridLoadBase.SetIsProjected((CGridLoadBase*) Wrapped(), value);
                // Keeps the wrapper alive until the native call returns, so the finalizer cannot
                // free the pointer mid-call.
                GC.KeepAlive(this);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool flag = CGridLoadBase.IsProjected((CGridLoadBase*) Wrapped());
                GC.KeepAlive(this);
                return flag;
            }
        }

        public double ValueAtEnd
        {
            get
            {
                // Index 1 selects the end value of the line load, index 0 the start value.
                double num = this.Wrapped()->GetValue(1);
                GC.KeepAlive(this);
                return num;
            }
            set
            {
                this.Wrapped()->SetValue(1, value);
                GC.KeepAlive(this);
            }
        }

        public double ValueAtStart
        {
            get
            {
                double num = this.Wrapped()->GetValue(0);
                GC.KeepAlive(this);
                return num;
            }
            set
            {
                this.Wrapped()->SetValue(0, value);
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

        public int PolyLineReference
        {
            get
            {
                int polyLineReference = this.Wrapped()->GetPolyLineReference();
                GC.KeepAlive(this);
                return polyLineReference;
            }
            set
            {
                // The second argument to the native setter is always true here.
                this.Wrapped()->SetPolyLineReference(value, true);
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
                // Only X, Y and Z are accepted; any other direction throws before the native data
                // is touched.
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

        public PolyLineType Type
        {
            get
            {
                PolyLineType polyLineReference = PolyLineType.POLYLINE_REFERENCE;
                PolyLineType explicitPolyline;
                // A polyline-reference shape reports POLYLINE_REFERENCE and every other shape
                // reports EXPLICIT_POLYLINE; the setter uses the same mapping, so a
                // value read back after setting matches what was set.
                if (this.Wrapped()->GetShape() == CGridLineLoad.Shape.kPolyLineRef)
                {
                    explicitPolyline = polyLineReference;
                }
                else
                {
                    explicitPolyline = PolyLineType.EXPLICIT_POLYLINE;
                }
                polyLineReference = explicitPolyline;
                GC.KeepAlive(this);
                return polyLineReference;
            }
            set
            {
                CGridLineLoad.Shape kPolyline = CGridLineLoad.Shape.kPolyline;
                CGridLineLoad.Shape shape;
                // POLYLINE_REFERENCE is stored as the polyline-reference shape and anything else as
                // the plain polyline shape.
                if (value != PolyLineType.POLYLINE_REFERENCE)
                {
                    shape = kPolyline;
                }
                else
                {
                    shape = CGridLineLoad.Shape.kPolyLineRef;
                }
                kPolyline = shape;
                Wrapped()->SetShape(kPolyline);
                GC.KeepAlive(this);
            }
        }

        public string Name
        {
            get
            {
                // Copies the native character data into a new managed string, so the result stays
                // valid after the wrapper is disposed.
                string str = new string(base.Wrapped()->GetName());
                GC.KeepAlive(this);
                return str;
            }
        }

        /// <summary>
        /// Declaration order fixes the values: EXPLICIT_POLYLINE is 0 and POLYLINE_REFERENCE is 1.
        /// </summary>
        public enum PolyLineType
        {
            EXPLICIT_POLYLINE,
            POLYLINE_REFERENCE
        }
    }
}
