using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native FRP material. It frees the material only when there is no owner, using the
    /// teardown call followed by a delete whose size matches the allocation.
    /// </summary>
    public unsafe partial class FrpMaterialNativeWrapper: SidAblility, IDisposable
	{
		private object m_owner; private unsafe Pellenex.Data.Design.CMatFrp *m_pWrapped; internal unsafe Pellenex.Data.Design.CMatFrp* Wrapped() { return this.m_pWrapped; } private unsafe void DestroyNative() { if ((m_owner == null)) { Pellenex.Data.Design.CMatFrp* pOwned = m_pWrapped; if ((pOwned != null)) { Pellenex.Data.Design.CMatFrp* pDel = pOwned; Module1.dxa(pDel); Module1.delete(((void*)(pOwned)), ((ulong)(2024L))); m_pWrapped = null; } } } private void FinalizeNative() { this.DestroyNative(); }
		/// <summary>
		/// Disposal and finalization free the material in the same way.
		/// </summary>
		[HandleProcessCorruptedStateExceptions()]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if ((disposing == true))
			{
				this.DestroyNative();
			}
			else
			{
				this.DestroyNative();
			}
		}
		~FrpMaterialNativeWrapper()
		{
			this.Dispose(false);
		}
		public void Dispose()
		{
			this.Dispose(true);
			// Suppressing finalization stops the material from being released a second time.
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}
	}
}
