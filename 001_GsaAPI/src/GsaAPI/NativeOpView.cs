/*
 * Holds a native output view pointer together with the owner object passed at construction.
 * Dispose suppresses finalization after running ReleaseNative, so the view is released through
 * Dispose or the finalizer, not both.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// Holds an unmanaged output specification view together with its owner
	/// </summary>
	public unsafe partial class NativeOpView : IDisposable
	{
		private object m_owner;
		private Pellenex.Data.COpView* m_pWrapped;

		internal Pellenex.Data.COpView* Wrapped()
		{
			return m_pWrapped;
		}

		internal NativeOpView(Pellenex.Data.COpView* wrapped, object owner)
		{
			m_owner = owner;
			m_pWrapped = wrapped;
		}

		~NativeOpView()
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
