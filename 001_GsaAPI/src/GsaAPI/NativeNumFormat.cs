/*
 * Holds a native number format pointer together with an owner object, both fixed at construction.
 * Dispose and the finalizer both go through ReleaseNative, and Owner() lets NumericFormat setters
 * test whether the owner is a SidAblility.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// Holds an unmanaged number format together with its owner
	/// </summary>
	public unsafe partial class NativeNumFormat : IDisposable
	{
		private object m_owner;
		private Pellenex.Util.CNumFormat* m_pWrapped;

		internal Pellenex.Util.CNumFormat* Wrapped()
		{
			return m_pWrapped;
		}

		~NativeNumFormat()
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

		internal object Owner()
		{
			return m_owner;
		}

		internal NativeNumFormat(Pellenex.Util.CNumFormat* wrapped, object owner)
		{
			m_owner = owner;
			m_pWrapped = wrapped;
		}
	}
}
