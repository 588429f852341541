/*
 * Wraps a native fabric material: NativeFabric holds the pointer and frees it on Dispose when no
 * owner was given. FabricMaterial adds the material's name and two design code strings that are
 * kept on the managed side only.
 */
using System;
using System.Runtime.InteropServices;

namespace GsaAPI
{
	public partial class NativeFabric : SidAblility, global::System.IDisposable
	{
		private object m_owner;

		private unsafe global::Pellenex.Data.Design.CMatFabric* m_pWrapped;

		internal unsafe global::Pellenex.Data.Design.CMatFabric* Wrapped()
		{
			return m_pWrapped;
		}

		private unsafe void ReleaseWrapped()
		{
			// With an owner set, nothing is freed here. Otherwise Module1.dxz runs and then
			// delete, and the field is cleared so a repeat call does nothing.
			if (m_owner == null)
			{
				global::Pellenex.Data.Design.CMatFabric* wrapped = m_pWrapped;
				if (wrapped != null)
				{
					global::Module1.dxz(wrapped);
					global::Module1.delete((void*)wrapped, 3608ul);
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
	/// <summary>
	/// External class representing a GSA fabric material.
	/// </summary>
	public class FabricMaterial : NativeFabric
	{
		/// <summary>
		/// Held only in this wrapper; nothing here writes these codes to the native material.
		/// </summary>
		internal string _concretedesignCode;

		internal string _steeldesignCode;

		internal unsafe FabricMaterial(global::Pellenex.Data.Design.CMatFabric* material, string concreteDesignCode, string steelDesignCode, object owner1)
			: base(material, owner1)
		{
			// flag stays false only when an exception leaves the try block, and in that case the
			// base is disposed before the exception continues.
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
				// The edit check runs even though the value is only stored in a managed field.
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

		/// <summary>
		/// Gets the name by which this material is referred to in the GSA model
		/// </summary>
		public unsafe string Name
		{
			get
			{
				// The native text is copied up to its terminator into a new managed string.
				string result = new string(global::Module1.djv(global::Module1.djt((global::Pellenex.NamedEntity*)Wrapped())));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}
	}
}
