/*
 * Wraps a native fibre-reinforced material the same way as the fabric material: NativeFrp holds
 * the pointer and, when no owner was given, runs Module1.dzj and frees it on Dispose, clearing the
 * field so later calls do nothing. FrpMaterial adds the native name and two design code strings
 * held only in managed fields.
 */
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
	public partial class NativeFrp : SidAblility, global::System.IDisposable
	{
		private object m_owner;

		private unsafe global::Pellenex.Data.Design.CMatFrp* m_pWrapped;

		internal unsafe global::Pellenex.Data.Design.CMatFrp* Wrapped()
		{
			return m_pWrapped;
		}

		private unsafe void ReleaseWrapped()
		{
			if (m_owner == null)
			{
				global::Pellenex.Data.Design.CMatFrp* wrapped = m_pWrapped;
				if (wrapped != null)
				{
					global::Module1.dzj(wrapped);
					global::Module1.delete((void*)wrapped, 3624ul);
					m_pWrapped = null;
				}
			}
		}

		[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			ReleaseWrapped();
		}

		public void Dispose()
		{
			Dispose(true);
			global::System.GC.SuppressFinalize(this);
			global::System.GC.KeepAlive(this);
		}
	}
}
namespace GsaAPI.Materials
{
	public class FrpMaterial : NativeFrp
	{
		/// <summary>
		/// Set by the constructor and the internal setters, and never written to native data here.
		/// </summary>
		internal string _concretedesignCode;

		internal string _steeldesignCode;

		internal unsafe FrpMaterial(global::Pellenex.Data.Design.CMatFrp* material, string concreteDesignCode, string steelDesignCode, object owner1)
			: base(material, owner1)
		{
			// If an exception leaves the try block, flag stays false and the base wrapper is
			// disposed before the exception continues.
			bool flag = false;
			try
			{
				_concretedesignCode = concreteDesignCode;
				_steeldesignCode = steelDesignCode;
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

		internal string ConcreteDesignCode
		{
			get
			{
				return _concretedesignCode;
			}
			set
			{
				// The edit check guards a write that only touches a managed field.
				if ((object)this != null)
				{
					CheckEditability();
				}

				_concretedesignCode = value;
			}
		}

		internal string SteelDesignCode
		{
			get
			{
				return _steeldesignCode;
			}
			set
			{
				if ((object)this != null)
				{
					CheckEditability();
				}

				_steeldesignCode = value;
			}
		}

		public unsafe string Name
		{
			get
			{
				// The native text is copied into a new managed string on each read.
				string result = new string(global::Module1.djv(global::Module1.djt((global::Pellenex.NamedEntity*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}
	}
}
