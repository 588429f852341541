using System;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// A spring property that is always created with the friction spring type.
    /// </summary>
    public class FrictionSpringProperty : SpringProperty
    {
        public FrictionSpringProperty() : base(Pellenex.Data.SpringType.FRICTION)
        {
        }

        internal unsafe FrictionSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.FRICTION)
        {
        }

        /// <summary>
        /// The stiffness is read and written per direction on one native property. X, Y and Z each
        /// use their own slot.
        /// </summary>
        public unsafe double StiffnessX
        {
            get
            {
                double returnValue = Module1.dru(this.Wrapped(), Pellenex.Direction.X);
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.drw(this.Wrapped(), Pellenex.Direction.X, value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double StiffnessY
        {
            get
            {
                double returnValue = Module1.dru(this.Wrapped(), Pellenex.Direction.Y);
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.drw(this.Wrapped(), Pellenex.Direction.Y, value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double StiffnessZ
        {
            get
            {
                double returnValue = Module1.dru(this.Wrapped(), Pellenex.Direction.Z);
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.drw(this.Wrapped(), Pellenex.Direction.Z, value);
                GC.KeepAlive(this);
            }
        }
 
        /// <summary>
        /// The friction coefficient is stored in a single value of its own, separate from the
        /// directional stiffnesses.
        /// </summary>
        public unsafe double FrictionCoefficient
        {
            get
            {
                double returnValue = Module1.dwy(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dwz(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }
    }
}
