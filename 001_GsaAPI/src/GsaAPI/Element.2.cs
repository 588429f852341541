using System;
using System.Collections.ObjectModel;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Managed view of a model element. Every property reads or writes the native element directly,
    /// so nothing is cached on the managed side.
    /// </summary>
    public class Element: ElementNativeWrapper
    {
        public Element()
        {
        }

        internal unsafe Element(Pellenex.Data.CElement* element, object owner) : base(element, owner)
        {
        }

        public unsafe string Name
        {
            get
            {
                // The name is copied into a new managed string, so later edits to the native name
                // do not change a string that was already returned.
                string returnValue = new string(Module1.dkl(((ATL.AtlBlock8*)(Module1.dki(((Pellenex.NamedEntity*)(this.Wrapped())))))));
                GC.KeepAlive(this);
                return returnValue;
            }
        }


        /// <summary>
        /// This setter has no matching getter. The colour is converted to a COLORREF before it is
        /// stored.
        /// </summary>
        public unsafe System.ValueType Colour
        {
            set
            {
                Pellenex.Data.CElement* pArg0S = this.Wrapped();
                uint ret = Convert.ColourRGBToCOLORREF(value);
                Module1.dqw(((Pellenex.NamedEntity*)(pArg0S)), ret);
            }
        }

        public unsafe int Property
        {
            get
            {
                int returnValue = Module1.duv(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.duu(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe int Group
        {
            get
            {
                int returnValue = Module1.dut(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dus(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The managed and native enums are cast directly into each other, so their numeric values
        /// must stay in line.
        /// </summary>
        public unsafe ElementType Type
        {
            get
            {
                Pellenex.ElementType tempShadow0 = Module1.dur(this.Wrapped());
                ElementType returnValue = ((ElementType)(tempShadow0));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.duq(this.Wrapped(), ((Pellenex.ElementType)(value)));
                GC.KeepAlive(this);
            }
        }

        public unsafe ReadOnlyCollection<int> Topology
        {
            get
            {
                // The topology is returned as a read-only collection. Node changes have to go
                // through the native element, not through this list.
                ReadOnlyCollection<int> returnValue = ((ReadOnlyCollection<int>)((ContainerHelper.evb(Module1.dup(this.Wrapped())))));
                GC.KeepAlive(this);
                return returnValue;
            }
        }

        public unsafe int OrientationNode
        {
            get
            {
                int returnValue = Module1.dun(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dum(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double OrientationAngle
        {
            get
            {
                double returnValue = Module1.dul(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.duk(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Each read returns a new wrapper that points at the element's own offset. Because the
        /// element is passed as owner, disposing the wrapper never frees that offset.
        /// </summary>
        public unsafe Offset Offset
        {
            get
            {
                return new Offset(Module1.duj(this.Wrapped()), this);
            }
            set
            {
                // The four values are copied into the existing native offset one by one. No
                // pointer from the value is kept, so the source can be disposed afterwards.
                Pellenex.Data.COffset* tempShadow0 = Module1.duj(this.Wrapped());
                Module1.dui(tempShadow0, value.X1);
                Module1.duh(tempShadow0, value.X2);
                Module1.dug(tempShadow0, value.Y);
                Module1.duf(tempShadow0, value.Z);
                GC.KeepAlive(this);
            }
        }

        public unsafe bool IsDummy
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool returnValue = Module1.duc(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Module1.dub(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The native type is cast through ElementType, so the returned text is the managed enum
        /// name.
        /// </summary>
        public unsafe string TypeAsString()
        {
            Pellenex.ElementType eltype = Module1.dur(this.Wrapped());
            string returnValue = ((ElementType)(eltype)).ToString();
            GC.KeepAlive(this);
            return returnValue;
        }
    }
    }
