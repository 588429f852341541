namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    /// <summary>
    /// Spring property fixed to the lockup spring type by both constructors.
    /// </summary>
    public unsafe class LockupSpringProperty : SpringProperty
    {
        public LockupSpringProperty() : base(Pellenex.Data.SpringType.ST_LOCKUP)
        {
        }

        /// <summary>
        /// The owner and the lockup type are passed to the base for a native spring that already
        /// exists.
        /// </summary>
        internal LockupSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.ST_LOCKUP)
        {
        }

        public double NegativeLockup
        {
            get
            {
                // false selects the negative lockup and true the positive one.
                double lockup = this.Wrapped()->GetLockup(false);
                GC.KeepAlive(this);
                return lockup;
            }
            set
            {
                this.Wrapped()->SetLockup(false, value);
                GC.KeepAlive(this);
            }
        }

        public double PositiveLockup
        {
            get
            {
                double lockup = this.Wrapped()->GetLockup(true);
                GC.KeepAlive(this);
                return lockup;
            }
            set
            {
                this.Wrapped()->SetLockup(true, value);
                GC.KeepAlive(this);
            }
        }

        public double Stiffness
        {
            get
            {
                // The single stiffness value is stored under direction B.
                double stiffness = this.Wrapped()->GetStiffness(Pellenex.Direction.B);
                GC.KeepAlive(this);
                return stiffness;
            }
            set
            {
                this.Wrapped()->SetStiffness(Pellenex.Direction.B, value);
                GC.KeepAlive(this);
            }
        }
    }
}
