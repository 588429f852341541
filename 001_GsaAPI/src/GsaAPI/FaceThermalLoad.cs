/*
 * Wraps a native face thermal load: NativeFaceThermalLoad frees the pointer when no owner was
 * given, and FaceThermalLoad exposes its name, entity type, case and temperature. The public
 * constructor sets the native thermal type to UNIFORM before the other defaults.
 * UniformTemperature reads and writes entry 0 of the native temperature values.
 */
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
	public partial class NativeFaceThermalLoad : SidAblility, global::System.IDisposable
	{
		private object m_owner;

		private unsafe global::Pellenex.Data.CFaceThermalLoad* m_pWrapped;

		internal unsafe global::Pellenex.Data.CFaceThermalLoad* Wrapped()
		{
			return m_pWrapped;
		}

		private unsafe void ReleaseWrapped()
		{
			// Frees only owner-less loads, through Module1.dys and delete, then clears the field
			// so a repeat call does nothing.
			if (m_owner == null)
			{
				global::Pellenex.Data.CFaceThermalLoad* wrapped = m_pWrapped;
				if (wrapped != null)
				{
					global::Module1.dys(wrapped);
					global::Module1.delete((void*)wrapped, 832ul);
					m_pWrapped = null;
				}
			}
		}

		[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			ReleaseWrapped();
		}

		~NativeFaceThermalLoad()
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

	/// <summary>
	/// External class representing a GSA face thermal temperature load.
	/// </summary>
	public partial class FaceThermalLoad : NativeFaceThermalLoad
	{
		public unsafe FaceThermalLoad()
		{
			bool flag = false;
			try
			{
				// UNIFORM is set straight on the native object. A failure here or in the later
				// defaults leaves flag false, and the finally block then disposes the base.
				global::Module1.dyw(Wrapped(), global::Pellenex.Data.CFaceThermalLoad.ThermalType.UNIFORM);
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

		internal unsafe FaceThermalLoad(global::Pellenex.Data.CFaceThermalLoad* load, object owner1)
			: base(load, owner1)
		{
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

		public unsafe global::GsaAPI.EntityType EntityType
		{
			get
			{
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

		public unsafe double UniformTemperature
		{
			get
			{
				// Entry 0 is used by both Module1.dyv and Module1.dyu, so the getter and setter
				// must keep the same index.
				double result = global::Module1.dyv(Wrapped(), 0);
				global::System.GC.KeepAlive(this);
				return result;
			}
			set
			{
				if ((global::System.Object)this != null)
				{
					CheckEditability();
				}

				global::Module1.dyu(Wrapped(), 0, value);
				global::System.GC.KeepAlive(this);
			}
		}
	}
}
