using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    /// <summary>
    /// Represents the property modifier attributes for a 2d property
    /// </summary>
    public class Prop2DModifierAttribute
    {
        /// <summary>
        /// Negative values are rejected, while zero is accepted. Whether the value scales BY a
        /// factor or sets the result TO a value is encoded natively through the sign, which is why
        /// a negative input is not allowed here.
        /// </summary>
        public Prop2DModifierAttribute(Prop2DModifierOptionType option, double value)
        {
            if (!(value < 0.0d))
            {
                _option = option;
                _value = value;
            }
            else
            {
                throw new ArgumentException("Value has to be positive.");
            }
        }

        /// <summary>
        /// The default is BY 1, which is a factor of 1.
        /// </summary>
        public Prop2DModifierAttribute() : base()
        {
            _option = Prop2DModifierOptionType.BY;
            _value = 1;
        }
        Prop2DModifierOptionType _option;
        /// <summary>
        /// Gets the option type for scaling this property
        /// </summary>
        public Prop2DModifierOptionType Option
        {
            get
            {
                return _option;
            }
        }

        double _value;
        /// <summary>
        /// Gets the scaling value for this property
        /// </summary>
        public double Value
        {
            get
            {
                return _value;
            }
        }
    }

    /// <summary>
    /// Represents a helper class to modify 2d properties
    /// </summary>
    public class Prop2DModifier
    {
        /// <summary>
        /// Holds the 2D property it modifies, which keeps that property reachable for as long as
        /// this modifier is alive.
        /// </summary>
        private Prop2D _prop2D;

        internal Prop2DModifier(Prop2D prop2D)
        {   
            _prop2D = null;
            _prop2D = prop2D;
        }

        /// <summary>
        /// Gets or sets the additional mass modifier for this property
        /// </summary>
        public double AdditionalMass
        {
            get
            {
                unsafe
                {
                    // The native accessor is a pointer to the additional-mass
                    // modifier, and the value is dereferenced here.
                    double result = *(CProp2D.GetModMass(_prop2D.Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    CProp2D.SetModMass(_prop2D.Wrapped(), value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the inplane stiffness modifier for this property
        /// </summary>
        public Prop2DModifierAttribute InPlane
        {
            get
            {
                unsafe
                {
                    double current = Function.Fsget_Prop2D_InPlaneStiffnessMod(_prop2D.Wrapped());
                    // The native store uses the sign to tell the two options apart. A negative
                    // value means BY its magnitude and a non-negative value means TO. For example,
                    // a stored -0.8 reads back as BY 0.8, and a stored 0.8 reads back as TO 0.8.
                    if (current < 0.0d)
                    {
                        GC.KeepAlive(this);
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, current * -1.0d);
                    }
                    else
                    {
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, current);
                    }
                }
            }
            set
            {
                // BY is stored negated, so BY 0.5 is written as -0.5. Any option other than BY is
                // stored unchanged.
                if (value.Option == Prop2DModifierOptionType.BY)
                {
                    unsafe
                    {
                        // A BY value of 0 is stored as -0, which is not less than zero, so it
                        // reads back as TO 0.
                        Function.Fsset_Prop2D_InPlaneStiffnessMod(_prop2D.Wrapped(), value.Value * -1.0d);
                        GC.KeepAlive(this);
                    }
                }
                else
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_InPlaneStiffnessMod(_prop2D.Wrapped(), value.Value);
                        GC.KeepAlive(this);
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the bending stiffness modifier for this property
        /// </summary>
        public Prop2DModifierAttribute Bending
        {
            get
            {
                unsafe
                {
                    // The sign encoding is the same as for InPlane: negative means BY and
                    // non-negative means TO.
                    double current = Function.Fsget_Prop2D_BendingStiffnessMod(_prop2D.Wrapped());
                    if (current < 0.0d)
                    {
                        GC.KeepAlive(this);
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, current * -1.0d);
                    }
                    else
                    {
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, current);
                    }
                }
            }
            set
            {
                // BY is written with a negative sign, so the getter can recover the option later.
                if (value.Option == Prop2DModifierOptionType.BY)
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_BendingStiffnessMod(_prop2D.Wrapped(), value.Value * -1.0d);
                        GC.KeepAlive(this);
                    }
                }
                else
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_BendingStiffnessMod(_prop2D.Wrapped(), value.Value);
                        GC.KeepAlive(this);
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the shear stiffness modifier for this property
        /// </summary>
        public Prop2DModifierAttribute Shear
        {
            get
            {
                unsafe
                {
                    // The sign encoding is the same as for InPlane: negative means BY and
                    // non-negative means TO.
                    double current = Function.Fsget_Prop2D_ShearStiffnessMod(_prop2D.Wrapped());
                    if (current < 0.0d)
                    {
                        GC.KeepAlive(this);
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, current * -1.0d);
                    }
                    else
                    {
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, current);
                    }
                }
            }
            set
            {
                // BY is written with a negative sign, so the getter can recover the option later.
                if (value.Option == Prop2DModifierOptionType.BY)
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_ShearStiffnessMod(_prop2D.Wrapped(), value.Value * -1.0d);
                        GC.KeepAlive(this);
                    }
                }
                else
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_ShearStiffnessMod(_prop2D.Wrapped(), value.Value);
                        GC.KeepAlive(this);
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the volume modifier
        /// </summary>
        public Prop2DModifierAttribute Volume
        {
            get
            {
                unsafe
                {
                    // The sign encoding is the same as for InPlane: negative means BY and
                    // non-negative means TO.
                    double current = Function.Fsget_Prop2D_VolumeMod(_prop2D.Wrapped());
                    if (current < 0.0d)
                    {
                        GC.KeepAlive(this);
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.BY, current * -1.0d);
                    }
                    else
                    {
                        return new Prop2DModifierAttribute(Prop2DModifierOptionType.TO, current);
                    }
                }
            }
            set
            {
                // BY is written with a negative sign, so the getter can recover the option later.
                if (value.Option == Prop2DModifierOptionType.BY)
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_VolumeMod(_prop2D.Wrapped(), value.Value * -1.0d);
                        GC.KeepAlive(this);
                    }
                }
                else
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_VolumeMod(_prop2D.Wrapped(), value.Value);
                        GC.KeepAlive(this);
                    }
                }
            }
        }

    }
}
