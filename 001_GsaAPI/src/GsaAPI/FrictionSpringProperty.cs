/*
 * A friction spring property built on SpringProperty: both constructors pass FRICTION_SPRING to
 * the base. Each stiffness reads and writes one translation direction through the same pair of
 * Module1 calls, given Direction X, Y or Z, and the friction coefficient has its own pair. Setters
 * run CheckEditability before writing, and accessors end with GC.KeepAlive(this).
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// Class representing the information necessary to define a friction spring property.
	/// </summary>
	public class FrictionSpringProperty : SpringProperty
	{
		public FrictionSpringProperty() : base(Pellenex.Data.SpringType.FRICTION_SPRING)
		{
		}

		/// <summary>
		/// Wraps an existing native spring property; the spring type passed to the base is always
		/// FRICTION_SPRING.
		/// </summary>
		internal unsafe FrictionSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner)
			: base(springProp, owner, Pellenex.Data.SpringType.FRICTION_SPRING)
		{
		}

		/// <summary>
		/// Gets and Sets the stiffness defined for the translation of the property in the x direction. 
		/// This can be negative.
		/// </summary>
		/// <value>
		/// Spring stiffness in the x direction
		/// </value>
		public unsafe double StiffnessX
		{
			get
			{
				// StiffnessY and StiffnessZ below differ from this only in the Direction argument.
				double result = global::Module1.dud(Wrapped(), global::Pellenex.Direction.X);
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((object)this != null)
				{
					CheckEditability();
				}

				// There is no range check, so a negative stiffness reaches native code as given.
				global::Module1.duf(Wrapped(), global::Pellenex.Direction.X, value);
				global::System.GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Gets and Sets the stiffness defined for the translation of the property in the y direction. 
		/// This can be negative.
		/// </summary>
		/// <value>
		/// Spring stiffness in the y direction
		/// </value>
		public unsafe double StiffnessY
		{
			get
			{
				double result = global::Module1.dud(Wrapped(), global::Pellenex.Direction.Y);
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((object)this != null)
				{
					CheckEditability();
				}

				global::Module1.duf(Wrapped(), global::Pellenex.Direction.Y, value);
				global::System.GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Gets and Sets the stiffness defined for the translation of the property in the z direction. 
		/// This can be negative.
		/// </summary>
		/// <value>
		/// Spring stiffness in the z direction
		/// </value>
		public unsafe double StiffnessZ
		{
			get
			{
				double result = global::Module1.dud(Wrapped(), global::Pellenex.Direction.Z);
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((object)this != null)
				{
					CheckEditability();
				}

				global::Module1.duf(Wrapped(), global::Pellenex.Direction.Z, value);
				global::System.GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Gets and Sets the coefficient of friction of the spring property.
		/// </summary>
		/// <value>
		/// The friction coefficient.
		/// </value>
		public unsafe double FrictionCoefficient
		{
			get
			{
				// Read through Module1.dzh, while the setter below writes through Module1.dzi.
				double result = global::Module1.dzh(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((object)this != null)
				{
					CheckEditability();
				}

				// Any double is passed on without a check.
				global::Module1.dzi(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

	}
}
