namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    public unsafe partial class GridSurfaceBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CGridSurface* m_pWrapped;

        /// <summary>
        /// Finalizer fallback for undisposed wrappers.
        /// </summary>
        ~GridSurfaceBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CGridSurface* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native grid surface only when this wrapper owns it.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CGridSurface* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // Size passed here must match the native grid surface allocation.
                    NativeHeap.Delete((void*) wrapped, 904UL);
                    // Nulled so a second release does nothing.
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
    /// Wrapper over a native grid surface. It can only be built from an existing native pointer, as
    /// there is no public constructor.
    /// </summary>
    public unsafe class GridSurface : GridSurfaceBase
    {
        internal GridSurface(Pellenex.Data.CGridSurface* gridSurface, object owner) : base(gridSurface, owner)
        {
        }

        public int GridPlane
        {
            get
            {
                int gridPlane = this.Wrapped()->GetGridPlane();
                GC.KeepAlive(this);
                return gridPlane;
            }
            set
            {
                this.Wrapped()->SetGridPlane(value);
                GC.KeepAlive(this);
            }
        }

        public double Direction
        {
            get
            {
                double direction = this.Wrapped()->GetDirection();
                GC.KeepAlive(this);
                return direction;
            }
            set
            {
                this.Wrapped()->SetDirection(value);
                GC.KeepAlive(this);
            }
        }

        public double Tolerance
        {
            get
            {
                double tolerance = this.Wrapped()->GetTolerance();
                GC.KeepAlive(this);
                return tolerance;
            }
            set
            {
                this.Wrapped()->SetTolerance(value);
                GC.KeepAlive(this);
            }
        }

        public Element_Type ElementType
        {
            get
            {
                // The native integer is cast straight to the enum; a value outside the enum is not
                // rejected.
                Element_Type element_Type = (Element_Type) this.Wrapped()->GetElementType();
                GC.KeepAlive(this);
                return element_Type;
            }
            set
            {
                this.Wrapped()->SetElementType((int) value);
                GC.KeepAlive(this);
            }
        }

        public Span_Type SpanType
        {
            get
            {
                Span_Type span_Type = (Span_Type) this.Wrapped()->GetSpanType();
                GC.KeepAlive(this);
                return span_Type;
            }
            set
            {
                // The cast passes the enum's numeric value unchanged, so the enum order must match
                // the native span values.
                this.Wrapped()->SetSpanType((Pellenex.Data.GridSpan) value);
                GC.KeepAlive(this);
            }
        }

        public GridSurfaceExpansionType ExpansionType
        {
            get
            {
                GridSurfaceExpansionType expansionType = (GridSurfaceExpansionType) this.Wrapped()->GetExpansionType();
                GC.KeepAlive(this);
                return expansionType;
            }
            set
            {
                this.Wrapped()->SetExpansionType((Pellenex.Data.GridExpn) value);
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

        public string ElementTypeAsString()
        {
            // A native value with no matching enum member prints as its number.
            string str = ((GridSurface.Element_Type) this.Wrapped()->GetElementType()).ToString();
            GC.KeepAlive(this);
            return str;
        }

        public string SpanTypeAsString()
        {
            string str = ((GridSurface.Span_Type) this.Wrapped()->GetSpanType()).ToString();
            GC.KeepAlive(this);
            return str;
        }

        /// <summary>
        /// Numbering starts at 1, so ONE_DIMENSIONAL is 1 and TWO_DIMENSIONAL is 2.
        /// </summary>
        public enum Element_Type
        {
            ONE_DIMENSIONAL = 1,
            TWO_DIMENSIONAL
        }

        /// <summary>
        /// Declaration order fixes the values: ONE_WAY is 0, the simplified tributary-area option
        /// is 1 and TWO_WAY is 2.
        /// </summary>
        public enum Span_Type
        {
            ONE_WAY,
            TWO_WAY_SIMPLIFIED_TRIBUTARY_AREAS,
            TWO_WAY
        }
    }
}
