/*
 * Owns or borrows a native edge load. When no owner object is held, the pointer is destroyed and
 * freed on Dispose or finalization; when an owner is held, nothing is freed here.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// Holds an unmanaged edge load, releasing it when it is not owned by another object
	/// </summary>
	public unsafe partial class NativeEdgeLoad : SidAblility, IDisposable
	{
		private object m_owner;
		private Pellenex.Data.CEdgeLoad* m_pWrapped;

		internal Pellenex.Data.CEdgeLoad* Wrapped()
		{
			return m_pWrapped;
		}

		private void ReleaseNative()
		{
			if (m_owner == null)
			{
				Pellenex.Data.CEdgeLoad* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					Pellenex.Data.ExportWrapper.CEdgeLoad_destruct(pWrapped);
					Pellenex.Data.ExportWrapper.Delete((void*)pWrapped, 832ul);
					// Nulling the pointer turns a second Dispose or the later finalizer into a
					// no-op.
					m_pWrapped = null;
				}
			}
		}

		~NativeEdgeLoad()
		{
			ReleaseNative();
		}

		protected virtual void Dispose(bool disposing)
		{
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}
	}
}
