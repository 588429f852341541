namespace GsaAPI
{
    using Pellenex;
    using Pellenex.Data;
    using System;

    public unsafe partial class NodeBase : SidAblility, IDisposable
    {
        private object m_owner;
        private Pellenex.Data.CNode* m_pWrapped;

        /// <summary>
        /// Finalizer fallback for undisposed nodes.
        /// </summary>
        ~NodeBase()
        {
            Dispose(false);
        }

        internal Pellenex.Data.CNode* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native node only when no owner holds it.
        /// </summary>
        private void ReleaseWrapped()
        {
            if (m_owner == null)
            {
                Pellenex.Data.CNode* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    wrapped->Destruct();
                    // Size passed here must match the native node allocation.
                    NativeHeap.Delete((void*) wrapped, 392UL);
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

    public unsafe class Node : NodeBase
    {
        public Node()
        {
        }

        internal unsafe Node(Pellenex.Data.CNode* node, object owner) : base(node, owner)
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

        public int AxisProperty
        {
            get
            {
                int iAxisInd = this.Wrapped()->GetAxis();
                GC.KeepAlive(this);
                return iAxisInd;
            }
            set
            {
                this.Wrapped()->SetAxis(value);
                GC.KeepAlive(this);
            }
        }

        public int SpringProperty
        {
            get
            {
                int iSpringInd = this.Wrapped()->GetSpring();
                GC.KeepAlive(this);
                return iSpringInd;
            }
            set
            {
                this.Wrapped()->SetSpring(value);
                GC.KeepAlive(this);
            }
        }

        public int MassProperty
        {
            get
            {
                int iMassInd = this.Wrapped()->GetMass();
                GC.KeepAlive(this);
                return iMassInd;
            }
            set
            {
                this.Wrapped()->SetMass(value);
                GC.KeepAlive(this);
            }
        }

        public int DamperProperty
        {
            get
            {
                int iDamperInd = this.Wrapped()->GetDamper();
                GC.KeepAlive(this);
                return iDamperInd;
            }
            set
            {
                this.Wrapped()->SetDamper(value);
                GC.KeepAlive(this);
            }
        }

        public unsafe Vector3 Position
        {
            get
            {
                // The vector is given this node as its owner, so it refers to the node's own
                // position and the node must stay alive while the vector is used.
                return new Vector3(base.Wrapped()->GetPos(), this);
            }
        }

        /// <summary>
        /// The colour can only be set; it is converted to a COLORREF integer before being stored
        /// natively.
        /// </summary>
        public ValueType Colour
        {
            set
            {
                uint num = Convert.ColourRGBToCOLORREF(value);
                Wrapped()->SetColour(num);
            }
        }

        public NodalRestraint Restraint
        {
            get
            {
                // Points into the node's own restraint flags rather than a copy.
                Pellenex.Vbool6* res = Wrapped()->GetRestraint();
                GC.KeepAlive(this);
                // Passing this node as owner keeps disposal of the restraint from freeing the
                // node's memory.
                return new NodalRestraint(res, this);
            }
        }
    }
}
