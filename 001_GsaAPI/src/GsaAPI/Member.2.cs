using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Managed view of a model member. Properties read or write the native member directly.
    /// </summary>
    public class Member: MemberNativeWrapper
    {
        public Member()
        {
        }

        internal unsafe Member(Pellenex.Data.CMember *member, object owner) : base(member, owner)
        {
        }

        public unsafe string Name
        {
            get
            {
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
                Pellenex.Data.CMember* pArg0S = this.Wrapped();
                uint ret = Convert.ColourRGBToCOLORREF(value);
                Module1.dqw(((Pellenex.NamedEntity*)(pArg0S)), ret);
                GC.KeepAlive(this);
            }
        }

        public unsafe int Property
        {
            get
            {
                int returnValue = Module1.ecm(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ecl(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe int Group
        {
            get
            {
                int returnValue = Module1.eck(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ecj(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe MemberType Type
        {
            get
            {
                Pellenex.MembType tempShadow0 = Module1.eci(this.Wrapped());
                MemberType returnValue = ((MemberType)(tempShadow0));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ech(this.Wrapped(), ((Pellenex.MembType)(value)));
                GC.KeepAlive(this);
            }
        }

        public unsafe int OrientationNode
        {
            get
            {
                int returnValue = Module1.eca(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ebz(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double OrientationAngle
        {
            get
            {
                double returnValue = Module1.eby(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ebx(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Each read returns a new wrapper that points at the member's own offset, with the member
        /// as owner, so the member's storage is never freed through it.
        /// </summary>
        public unsafe Offset Offset
        {
            get
            {
                return new Offset(Module1.ebw(this.Wrapped()), this);
            }
            set
            {
                // Values are copied field by field into the member's offset. The offset passed in
                // is not kept.
                Pellenex.Data.COffset* tempShadow0 = Module1.ebw(this.Wrapped());
                Module1.dui(tempShadow0, value.X1);
                Module1.duh(tempShadow0, value.X2);
                Module1.dug(tempShadow0, value.Y);
                Module1.duf(tempShadow0, value.Z);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The automatic-offset flags for the two ends are stored on the offset. The internal flag
        /// is stored on the member itself, which is why both pointers are used here.
        /// </summary>
        public unsafe AutomaticOffset AutomaticOffset
        {
            get
            {
                // The member is passed as owner so that Internal can reach the member again later.
                AutomaticOffset returnValue = new AutomaticOffset(Module1.ebw(this.Wrapped()), this);
                returnValue.Internal = Module1.ebv(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Pellenex.Data.COffset* tempShadow0 = Module1.ebw(this.Wrapped());
                // Index 0 selects end 1 and index 1 selects end 2.
                Module1.ebu(tempShadow0, 0, value.End1);
                Module1.ebu(tempShadow0, 1, value.End2);
                byte tempShadow1 = ((byte)(value.Internal == true ? 1 : 0));
                Module1.ebt(this.Wrapped(), tempShadow1 == 0 ? false : true);
                GC.KeepAlive(this);
            }
        }

        public unsafe ElementType Type1D
        {
            get
            {
                // The native getter returns a pointer, which is dereferenced here to copy the
                // element type.
                Pellenex.ElementType tempShadow0 = (*(Module1.ebs(this.Wrapped())));
                ElementType returnValue = ((ElementType)(tempShadow0));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ebr(this.Wrapped(), ((Pellenex.ElementType)(value)));
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// This property can only be written. The value is cast directly to the native
        /// analysis-order enum.
        /// </summary>
        public unsafe AnalysisOrder Type2D
        {
            set
            {
                Module1.ebq(this.Wrapped(), ((Pellenex.Member.AnalysisOrder)(value)));
                GC.KeepAlive(this);
            }
        }

        public unsafe double MeshSize
        {
            get
            {
                double returnValue = Module1.ebp(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.ebo(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe MeshMode2d MeshMode2d
        {
            get
            {
                Pellenex.MeshMode2d returnValue = Module1.ebn(this.Wrapped());
                GC.KeepAlive(this);
                return ((MeshMode2d)(returnValue));
            }
            set
            {
                Module1.ebm(this.Wrapped(), ((Pellenex.MeshMode2d)(value)));
                GC.KeepAlive(this);
            }
        }

        public unsafe bool IsDummy
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool returnValue = Module1.ebl(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Module1.ebk(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe bool IsIntersector
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool returnValue = Module1.ebj(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Module1.ebi(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe string TypeAsString()
        {
            Pellenex.MembType membType = Module1.eci(this.Wrapped());
            string returnValue = ((MemberType)(membType)).ToString();
            GC.KeepAlive(this);
            return returnValue;
        }

        /// <summary>
        /// The text comes from the managed ElementType name of the 1D element type.
        /// </summary>
        public unsafe string Type1DAsString()
        {
            Pellenex.ElementType basicType = (*(Module1.ebs(this.Wrapped())));
            string returnValue = ((ElementType)(basicType)).ToString();
            GC.KeepAlive(this);
            return returnValue;
        }

        /// <summary>
        /// The restraint option decides which subclass comes back. Any option other than the two
        /// tested here falls back to the end-restraint-and-geometry kind.
        /// </summary>
        public unsafe EffectiveLength EffectiveLength
        {
            get
            {
                if ((Module1.eaz(this.Wrapped()) == Pellenex.Data.CMember.RestraintOption.EndAndInternalRestraints))
                {
                    GC.KeepAlive(this);
                    // Each subclass wraps this member's pointer with the member as owner, so it
                    // reads live member data and never frees it.
                    return ((EffectiveLength)(new GsaAPI.EffectiveLengthFromEndAndInternalRestraint(this.Wrapped(), this)));
                }
                else if ((Module1.eaz(this.Wrapped()) == Pellenex.Data.CMember.RestraintOption.SpecifyValuePerEnd))
                {
                    GC.KeepAlive(this);
                    return ((EffectiveLength)(new GsaAPI.EffectiveLengthFromUserSpecifiedValue(this.Wrapped(), this)));
                }

                return ((EffectiveLength)(new GsaAPI.EffectiveLengthFromEndRestraintAndGeometry(this.Wrapped(), this)));
            }
            set
            {
                Pellenex.CMemberInternalRestraint* tempShadow2;
                Pellenex.Data.CRestraint* tempShadow3;
                Pellenex.Data.CRestraint* tempShadow4;
                // The end restraints at index 0 and 1, the internal restraint and the three values
                // are all copied from the source before the option is set.
                tempShadow3 = Module1.dts(value.Wrapped(), 0);
                Module1.dtr(this.Wrapped(), 0, tempShadow3);
                tempShadow4 = Module1.dts(value.Wrapped(), 1);
                Module1.dtr(this.Wrapped(), 1, tempShadow4);
                tempShadow2 = Module1.dtw(value.Wrapped());
                Module1.dtj(this.Wrapped(), tempShadow2);
                double tempShadow5;
                double tempShadow6;
                double tempShadow7;
                tempShadow5 = Module1.dtf(value.Wrapped());
                Module1.dte(this.Wrapped(), tempShadow5);
                tempShadow6 = Module1.dtd(value.Wrapped());
                Module1.dtc(this.Wrapped(), tempShadow6);
                tempShadow7 = Module1.dtb(value.Wrapped());
                Module1.dta(this.Wrapped(), tempShadow7);
                // The option is chosen from the runtime type of the value. Any other subclass is
                // stored as OffsetAndInternalRestraints.
                if ((value is EffectiveLengthFromEndAndInternalRestraint))
                {
                    Module1.eay(this.Wrapped(), Pellenex.Data.CMember.RestraintOption.EndAndInternalRestraints);
                }
                else if ((value is EffectiveLengthFromUserSpecifiedValue))
                {
                    Module1.eay(this.Wrapped(), Pellenex.Data.CMember.RestraintOption.SpecifyValuePerEnd);
                }
                else
                {
                    Module1.eay(this.Wrapped(), Pellenex.Data.CMember.RestraintOption.OffsetAndInternalRestraints);
                }

                GC.KeepAlive(this);
            }
        }
    }
}
