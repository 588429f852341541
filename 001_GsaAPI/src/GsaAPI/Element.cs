/*
 * Wraps one native element of the model for .NET callers, each property reading or writing one
 * field of the native element through a Module1 accessor on the pointer that Wrapped() returns.
 * Every setter calls CheckEditability before it writes to native data. Every accessor ends with
 * GC.KeepAlive(this), so the wrapper stays reachable until the native call has returned. Enum
 * values pass between the native and managed enums by numeric cast, so both enums must keep the
 * same numbers.
 */
using System;
using System.Collections.ObjectModel;

namespace GsaAPI
{
	public class Element : NativeElement
	{
		public Element()
		{
		}

		/// <summary>
		/// Wraps a native element that already exists, handing the pointer and owner1 on to the
		/// base class.
		/// </summary>
		internal unsafe Element(global::Pellenex.Data.CElement* element, object owner1)
			: base(element, owner1)
		{
		}

		public unsafe string Name
		{
			get
			{
				// The native null-terminated text is copied into a new managed string, so the
				// returned name does not follow later native changes.
				string result = new string(global::Module1.djv(global::Module1.djt((global::Pellenex.NamedEntity*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Write-only: Convert.ColourRGBToCOLORREF turns the boxed value into a uint before storing
		/// it, and there is no getter to read the colour back.
		/// </summary>
		public unsafe global::System.ValueType Colour
		{
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Pellenex.Data.CElement* wrapped = Wrapped();
				uint colour = global::Convert.ColourRGBToCOLORREF(value);
				global::Module1.dqg((global::Pellenex.NamedEntity*)wrapped, colour);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe int Property
		{
			get
			{
				int result = global::Module1.dxe(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dxd(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe int Group
		{
			get
			{
				int result = global::Module1.dxc(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dxb(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.ElementType Type
		{
			get
			{
				global::Pellenex.ElementType result = global::Module1.dxa(Wrapped());
				global::System.GC.KeepAlive(this);
				// The cast keeps the number, so a native value with no matching GsaAPI.ElementType
				// member still comes through as that number.
				return (global::GsaAPI.ElementType)result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dwz(Wrapped(), (global::Pellenex.ElementType)value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::System.Collections.ObjectModel.ReadOnlyCollection<int> Topology
		{
			get
			{
				// ContainerHelper.exp builds a ReadOnlyCollection from the native container, so
				// callers cannot change the topology through it, and the property has no setter.
				global::System.Collections.ObjectModel.ReadOnlyCollection<int> result = global::ContainerHelper.exp(global::Module1.dwy(Wrapped()));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe int OrientationNode
		{
			get
			{
				int result = global::Module1.dww(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dwv(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe double OrientationAngle
		{
			get
			{
				double result = global::Module1.dwu(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dwt(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.Offset Offset
		{
			get
			{
				// The returned Offset gets the pointer to this element's own native offset, not a
				// copy, with this element passed as owner.
				return new global::GsaAPI.Offset(global::Module1.dws(Wrapped()), this);
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// X1, X2, Y and Z are copied one by one into the element's existing native offset,
				// and the value object is not kept; a null value throws at value.X1, after the
				// edit check.
				global::Pellenex.Data.COffset* ptr = global::Module1.dws(Wrapped());
				global::Module1.dwr(ptr, value.X1);
				global::Module1.dwq(ptr, value.X2);
				global::Module1.dwp(ptr, value.Y);
				global::Module1.dwo(ptr, value.Z);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool IsDummy
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.dwl(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			[param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dwk(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe string TypeAsString()
		{
			global::Pellenex.ElementType elementType = global::Module1.dxa(Wrapped());
			global::System.GC.KeepAlive(this);
			// Enum.ToString gives the managed member name, or the number as text if no member
			// matches.
			string result = ((global::System.Object)(global::GsaAPI.ElementType)(object)elementType).ToString();
			global::System.GC.KeepAlive(this);
			return result;
		}
	}
}
