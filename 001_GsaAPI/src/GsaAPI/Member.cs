/*
 * Wraps a native member for .NET callers: NativeMember holds the native pointer and, when no owner
 * was given, frees it on Dispose, while Member exposes its fields through Module1 accessors. The
 * setters call CheckEditability before they write.
 * Every accessor ends with GC.KeepAlive(this), so the wrapper stays
 * reachable while native code uses its pointer. The AutomaticOffset and EffectiveLength getters
 * return wrappers that point back into this member's native data, with this member as owner.
 */
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
	public partial class NativeMember : SidAblility, global::System.IDisposable
	{
		/// <summary>
		/// Null means this wrapper must free the native member itself; when it is non-null,
		/// ReleaseWrapped leaves the native object alone.
		/// </summary>
		private object m_owner;

		private unsafe global::Pellenex.Data.CMember* m_pWrapped;

		/// <summary>
		/// Runs Module1.dvh on the pointer and then Module1.delete. A null pointer is skipped, and
		/// clearing m_pWrapped afterwards turns a second call into a no-op.
		/// </summary>
		private unsafe void ReleaseWrapped()
		{
			if (m_owner == null)
			{
				global::Pellenex.Data.CMember* wrapped = m_pWrapped;
				if (wrapped != null)
				{
					global::Module1.dvh(wrapped);
					global::Module1.delete((void*)wrapped, 3488ul);
					m_pWrapped = null;
				}
			}
		}

		[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			ReleaseWrapped();
		}

		~NativeMember()
		{
			Dispose(false);
		}

		public void Dispose()
		{
			Dispose(true);
			// Finalization is suppressed only after the release has run, so the runtime skips
			// finalizing an object that is already cleaned up.
			global::System.GC.SuppressFinalize(this);
			global::System.GC.KeepAlive(this);
		}

		internal unsafe global::Pellenex.Data.CMember* Wrapped()
		{
			// Returns null once the wrapper has released its native member, and the accessors
			// below do not check for that.
			return m_pWrapped;
		}
	}
}
namespace GsaAPI
{
	/// <summary>
	/// Class used to represent GSA member
	/// </summary>
	public class Member : NativeMember
	{
		public Member()
		{
		}

		internal unsafe Member(global::Pellenex.Data.CMember* member, object owner1)
			: base(member, owner1)
		{
		}

		/// <summary>
		/// Gets the name of the GSA member.
		/// </summary>
		/// <returns>The name of the GSA member.</returns>
		public unsafe string Name
		{
			get
			{
				string result = new string(global::Module1.djv(global::Module1.djt((global::Pellenex.NamedEntity*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Sets the colour of this member.
		/// </summary>
		public unsafe global::System.ValueType Colour
		{
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// Write-only, like Element.Colour: the boxed value is converted to a uint before
				// it reaches the native named entity.
				global::Pellenex.Data.CMember* wrapped = Wrapped();
				uint colour = global::GsaAPI.Convert.ColourRGBToCOLORREF(value);
				global::Module1.dqg((global::Pellenex.NamedEntity*)wrapped, colour);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe int Property
		{
			get
			{
				int result = global::Module1.eew(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eev(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe int Group
		{
			get
			{
				int result = global::Module1.eeu(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eet(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.MemberType Type
		{
			get
			{
				global::Pellenex.MembType result = global::Module1.ees(Wrapped());
				global::System.GC.KeepAlive(this);
				// A numeric cast between the native MembType and GsaAPI.MemberType, so the two
				// enums must keep matching numbers.
				return (global::GsaAPI.MemberType)result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eer(Wrapped(), (global::Pellenex.MembType)value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe int OrientationNode
		{
			get
			{
				int result = global::Module1.eek(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eej(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe double OrientationAngle
		{
			get
			{
				double result = global::Module1.eei(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eeh(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.Offset Offset
		{
			get
			{
				// Points at the member's native offset from Module1.eeg, the same offset the
				// AutomaticOffset property works on.
				return new global::GsaAPI.Offset(global::Module1.eeg(Wrapped()), this);
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// Copies the four values into the existing native offset and does not keep the
				// value object.
				global::Pellenex.Data.COffset* ptr = global::Module1.eeg(Wrapped());
				global::Module1.dwr(ptr, value.X1);
				global::Module1.dwq(ptr, value.X2);
				global::Module1.dwp(ptr, value.Y);
				global::Module1.dwo(ptr, value.Z);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe AutomaticOffset AutomaticOffset
		{
			get
			{
				// Built over the member's offset pointer with this member as owner, because
				// AutomaticOffset.Internal casts its owner to Member and throws otherwise.
				AutomaticOffset result = new AutomaticOffset(global::Module1.eeg(Wrapped()), this);
				// Assigning Internal runs the AutomaticOffset setter, which writes the value just
				// read from Module1.eef back to this member through Module1.eed.
				result.Internal = global::Module1.eef(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// End1 goes to entry 0 and End2 to entry 1 of the member's offset, and the
				// Internal flag is stored on the member itself.
				global::Pellenex.Data.COffset* ptr = global::Module1.eeg(Wrapped());
				global::Module1.eee(ptr, 0, value.End1);
				global::Module1.eee(ptr, 1, value.End2);
				global::Pellenex.Data.CMember* wrapped = Wrapped();
				// The round trip through byte and sbyte leaves the value unchanged: true gives 1,
				// and 1 != 0 passes true; false gives 0 and passes false.
				byte x = (byte)(value.Internal ? 1 : 0);
				global::Module1.eed(wrapped, (sbyte)x != 0);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.ElementType Type1D
		{
			get
			{
				// Module1.eec returns a pointer, and the int it points to is read and cast by
				// number to ElementType.
				int result = *(int*)global::Module1.eec(Wrapped());
				global::System.GC.KeepAlive(this);
				return (global::GsaAPI.ElementType)result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eeb(Wrapped(), (global::Pellenex.ElementType)value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.AnalysisOrder Type2D
		{
			// Write-only; the value is cast by number to the native AnalysisOrder.
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.eea(Wrapped(), (global::Pellenex.Member.AnalysisOrder)value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe double MeshSize
		{
			get
			{
				double result = global::Module1.edz(Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.edy(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.MeshMode2d MeshMode2d
		{
			get
			{
				global::Pellenex.MeshMode2d meshMode2d = global::Module1.edx(Wrapped());
				global::System.GC.KeepAlive(this);
				return (global::GsaAPI.MeshMode2d)meshMode2d;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.edw(Wrapped(), (global::Pellenex.MeshMode2d)value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool IsDummy
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.edv(Wrapped());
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

				global::Module1.edu(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool IsIntersector
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.edt(Wrapped());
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

				global::Module1.eds(Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe string TypeAsString()
		{
			global::Pellenex.MembType membType = global::Module1.ees(Wrapped());
			global::System.GC.KeepAlive(this);
			string result = ((global::System.Object)(global::GsaAPI.MemberType)(object)membType).ToString();
			global::System.GC.KeepAlive(this);
			return result;
		}

		public unsafe string Type1DAsString()
		{
			// Reads the same int as the Type1D getter, so the two always agree; the text is the
			// GsaAPI.ElementType member name, or the number if no member matches.
			int num = *(int*)global::Module1.eec(Wrapped());
			global::System.GC.KeepAlive(this);
			string result = ((global::System.Object)(global::GsaAPI.ElementType)(object)(global::GsaAPI.ElementType)num).ToString();
			global::System.GC.KeepAlive(this);
			return result;
		}

		public unsafe global::GsaAPI.EffectiveLength EffectiveLength
		{
			get
			{
				// The wrapper class is chosen from the native restraint option:
				// END_AND_INTERNAL_RESTRAINT and USER_SPECIFIED each have their own class, and any
				// other option falls through to EffectiveLengthFromEndRestraintAndGeometry. Each
				// wrapper points at this member's native data with this member as owner, so no
				// copy is made.
				if (global::Module1.edj(Wrapped()) == global::Pellenex.Data.CMember.RestraintOption.END_AND_INTERNAL_RESTRAINT)
				{
					global::System.GC.KeepAlive(this);
					return new global::GsaAPI.EffectiveLengthFromEndAndInternalRestraint(Wrapped(), this);
				}
				if (global::Module1.edj(Wrapped()) == global::Pellenex.Data.CMember.RestraintOption.USER_SPECIFIED)
				{
					global::System.GC.KeepAlive(this);
					return new global::GsaAPI.EffectiveLengthFromUserSpecifiedValue(Wrapped(), this);
				}
				return new global::GsaAPI.EffectiveLengthFromEndRestraintAndGeometry(Wrapped(), this);
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// Copies both end restraints (entries 0 and 1), the internal restraint and the
				// three doubles from the value's native object into this member before the option
				// is set; a null value throws at value.Wrapped().
				global::Pellenex.Data.CMember* wrapped = Wrapped();
				global::Pellenex.Data.CRestraint* restraint = global::Module1.dwb(value.Wrapped(), 0);
				global::Module1.dwa(wrapped, 0, restraint);
				global::Pellenex.Data.CMember* wrapped2 = Wrapped();
				restraint = global::Module1.dwb(value.Wrapped(), 1);
				global::Module1.dwa(wrapped2, 1, restraint);
				global::Pellenex.Data.CMember* wrapped3 = Wrapped();
				global::Pellenex.CMemberInternalRestraint* restraint2 = global::Module1.dwf(value.Wrapped());
				global::Module1.dvs(wrapped3, restraint2);
				global::Pellenex.Data.CMember* wrapped4 = Wrapped();
				double e2ly = global::Module1.dvo(value.Wrapped());
				global::Module1.dvn(wrapped4, e2ly);
				global::Pellenex.Data.CMember* wrapped5 = Wrapped();
				double e1ly = global::Module1.dvm(value.Wrapped());
				global::Module1.dvl(wrapped5, e1ly);
				global::Pellenex.Data.CMember* wrapped6 = Wrapped();
				double uspecified = global::Module1.dvk(value.Wrapped());
				global::Module1.dvj(wrapped6, uspecified);
				// The option follows the value's runtime type in the same order the getter tests,
				// so a get after a set returns the same wrapper class; any other EffectiveLength
				// is stored as END_RESTRAINT_AND_GEOMETRY.
				if (value is global::GsaAPI.EffectiveLengthFromEndAndInternalRestraint)
				{
					global::Module1.edi(Wrapped(), global::Pellenex.Data.CMember.RestraintOption.END_AND_INTERNAL_RESTRAINT);
				}
				else if (value is global::GsaAPI.EffectiveLengthFromUserSpecifiedValue)
				{
					global::Module1.edi(Wrapped(), global::Pellenex.Data.CMember.RestraintOption.USER_SPECIFIED);
				}
				else
				{
					global::Module1.edi(Wrapped(), global::Pellenex.Data.CMember.RestraintOption.END_RESTRAINT_AND_GEOMETRY);
				}
				global::System.GC.KeepAlive(this);
			}
		}
	}
}
