/*
 * Owns or borrows a native load panel. With no owner object, the pointer is destroyed and freed on
 * Dispose or finalization; with an owner, nothing is freed here.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// Holds an unmanaged load panel, releasing it when it is not owned by another object
	/// </summary>
	public unsafe partial class NativeLoadPanel : SidAblility, IDisposable
	{
		private object m_owner;
		private Pellenex.Data.LoadPanel* m_pWrapped;

		internal Pellenex.Data.LoadPanel* Wrapped()
		{
			return m_pWrapped;
		}

		private void ReleaseNative()
		{
			if (m_owner == null)
			{
				Pellenex.Data.LoadPanel* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					Pellenex.Data.ExportWrapper.LoadPanel_destruct(pWrapped);
					Pellenex.Data.ExportWrapper.Delete((void*)pWrapped, 360ul);
					// Setting the field to null stops a later Dispose or the finalizer from
					// freeing the same object twice.
					m_pWrapped = null;
				}
			}
		}

		~NativeLoadPanel()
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
