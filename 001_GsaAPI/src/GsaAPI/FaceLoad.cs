/*
 * Wraps a native face load: NativeFaceLoad frees the pointer when no owner was given, and FaceLoad
 * reads and writes its fields by casting that pointer to the native base types (CLoadBase,
 * CFaceLoadBase) that the shared Module1 accessors take. Setters call CheckEditability before
 * writing, and accessors end with GC.KeepAlive(this). The public constructor fills in defaults,
 * while the internal one wraps a load that already exists.
 */
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
	public partial class NativeFaceLoad : SidAblility, global::System.IDisposable
	{
		private object m_owner;

		private unsafe global::Pellenex.Data.CFaceLoad* m_pWrapped;

		internal unsafe global::Pellenex.Data.CFaceLoad* Wrapped()
		{
			return m_pWrapped;
		}

		private unsafe void ReleaseWrapped()
		{
			// Frees only owner-less loads: Module1.dyb runs first, then delete, and the cleared
			// field makes any repeat call a no-op.
			if (m_owner == null)
			{
				global::Pellenex.Data.CFaceLoad* wrapped = m_pWrapped;
				if (wrapped != null)
				{
					global::Module1.dyb(wrapped);
					global::Module1.delete((void*)wrapped, 1872ul);
					m_pWrapped = null;
				}
			}
		}

		[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			ReleaseWrapped();
		}

		~NativeFaceLoad()
		{
			Dispose(false);
		}

		public void Dispose()
		{
			Dispose(true);
			global::System.GC.SuppressFinalize(this);
			global::System.GC.KeepAlive(this);
		}
	}
}
namespace GsaAPI
{
	/// <summary>
	/// External class representing a GSA Face load.
	/// </summary>
	public partial class FaceLoad : NativeFaceLoad
	{
		public FaceLoad()
		{
			bool flag = false;
			try
			{
				// Defaults are a constant load over elements with an empty entity list. If any of
				// these assignments throws, flag stays false and the finally block disposes the
				// base wrapper.
				Type = FaceLoadType.CONSTANT;
				EntityType = global::GsaAPI.EntityType.Element;
				EntityList = "";
				flag = true;
			}
			finally
			{
				if (!flag)
				{
					base.Dispose(true);
				}
			}
		}

		internal unsafe FaceLoad(global::Pellenex.Data.CFaceLoad* faceLoad, object owner1)
			: base(faceLoad, owner1)
		{
		}

		public unsafe global::GsaAPI.EntityType EntityType
		{
			get
			{
				// Reached through three chained Module1 calls starting from the load base. The
				// result is already a GsaAPI.EntityType, so no cast is needed.
				global::GsaAPI.EntityType result = global::Module1.brr(global::Module1.dmy(global::Module1.dnp((global::Pellenex.Data.CLoadBase*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
			set { CheckEditability(); global::Pellenex.CList.SetEntityType(global::Pellenex.Data.CLoadBase.GetList((global::Pellenex.Data.CLoadBase*)Wrapped()), global::Module1.bss(value)); global::System.GC.KeepAlive(this); }
		}

		public unsafe int Case
		{
			get
			{
				// The pointer is reinterpreted as CLoadBase*, the type that the case accessors
				// take.
				int result = global::Module1.dnn((global::Pellenex.Data.CLoadBase*)Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dnm((global::Pellenex.Data.CLoadBase*)Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.FaceLoadType Type
		{
			get
			{
				global::Pellenex.Data.CFaceLoadBase.Load2D result = global::Module1.dyr((global::Pellenex.Data.CFaceLoadBase*)Wrapped());
				global::System.GC.KeepAlive(this);
				// A numeric cast from the native Load2D value, so FaceLoadType must keep the same
				// numbers.
				return (global::GsaAPI.FaceLoadType)result;
			}
			set { CheckEditability(); global::Module1.dyq((global::Pellenex.Data.CFaceLoadBase*)Wrapped(), (global::Pellenex.Data.CFaceLoadBase.Load2D)value); global::System.GC.KeepAlive(this); }
		}

		public unsafe int AxisProperty
		{
			get
			{
				int result = global::Module1.dyp((global::Pellenex.Data.CFaceLoadBase*)Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dyo((global::Pellenex.Data.CFaceLoadBase*)Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool IsProjected
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.dyn((global::Pellenex.Data.CFaceLoadBase*)Wrapped());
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

				global::Module1.dym((global::Pellenex.Data.CFaceLoadBase*)Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.Direction Direction
		{
			get
			{
				global::Pellenex.Direction result = global::Module1.dyl((global::Pellenex.Data.CFaceLoadBase*)Wrapped());
				global::System.GC.KeepAlive(this);
				return (global::GsaAPI.Direction)result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				// Only X, Y and Z reach native code. Any other direction throws ArgumentException
				// after the edit check, and nothing is written.
				switch (value)
				{
					case global::GsaAPI.Direction.X:
					case global::GsaAPI.Direction.Y:
					case global::GsaAPI.Direction.Z:
						global::Module1.dyk((global::Pellenex.Data.CFaceLoadBase*)Wrapped(), (global::Pellenex.Direction)value);
						global::System.GC.KeepAlive(this);
						break;
					default:
						throw new global::System.ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
				}
			}
		}

		public unsafe string Name
		{
			get
			{
				string result = new string(global::Module1.djv(global::Module1.djt((global::Pellenex.NamedEntity*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe global::GsaAPI.Vector2 Position
		{
			get
			{
				// A new Vector2 is built from what Module1.dyj returns on each read, and there is
				// no setter.
				global::GsaAPI.Vector2 position = new global::GsaAPI.Vector2(global::Module1.dyj((global::Pellenex.Data.CFaceLoadBase*)Wrapped()));
				global::System.GC.KeepAlive(this);
				return position;
			}
		}

		public unsafe string TypeAsString()
		{
			global::Pellenex.Data.CFaceLoadBase.Load2D type = global::Module1.dyr((global::Pellenex.Data.CFaceLoadBase*)Wrapped());
			global::System.GC.KeepAlive(this);
			// The text is the FaceLoadType member name for the native value, or the number if no
			// member matches.
			string result = ((global::System.Object)(global::GsaAPI.FaceLoadType)(object)type).ToString();
			global::System.GC.KeepAlive(this);
			return result;
		}
	}
}
