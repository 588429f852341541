/*
 * Exposes a member's automatic offset: End1, End2, X1 and X2 are read from entries 0 and 1 of the
 * native offset, while Internal lives on the owning member and needs that owner to be a Member.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// External class - Wrapper class around GSA MemberOffset
	/// </summary>
	public class AutomaticOffset : NativeOffset
	{
		/// <summary>
		/// Stored here as well as in the base so that Internal can reach the owning member; a null
		/// owner or any owner that is not a Member makes Internal throw.
		/// </summary>
		private object _owner;

		internal unsafe AutomaticOffset(global::Pellenex.Data.COffset* offset, object owner1)
			: base(offset, owner1)
		{
			bool flag = false;
			// flag becomes true only if the try block completes; if an exception escapes, the
			// finally block disposes the base wrapper before the exception moves on.
			try
			{
				_owner = owner1;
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

		public unsafe bool End1
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.edh(global::Module1.edg(Wrapped(), 0));
				global::System.GC.KeepAlive(this);
				return result;
			}
			[param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			set
			{
				// Writes entry 0 of the native offset directly, with no edit check.
				global::Module1.eee(Wrapped(), 0, value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool End2
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				bool result = global::Module1.edh(global::Module1.edg(Wrapped(), 1));
				global::System.GC.KeepAlive(this);
				return result;
			}
			[param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			set
			{
				global::Module1.eee(Wrapped(), 1, value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe bool Internal
		{
			[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				global::GsaAPI.Member member = _owner as global::GsaAPI.Member;
				if (member == null)
				{
					// Thrown when the offset was created with an owner that is not a Member,
					// including a null owner.
					throw new global::System.Exception("Failed to get native member object");
				}
				bool result = global::Module1.eef(member.Wrapped());
				global::System.GC.KeepAlive(this);
				return result;
			}
			[param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			set
			{
				global::GsaAPI.Member member = _owner as global::GsaAPI.Member;
				if (member == null)
				{
					throw new global::System.Exception("Failed to get native member object");
				}
				global::Module1.eed(member.Wrapped(), value);
				global::System.GC.KeepAlive(this);
			}
		}

		public unsafe double X1
		{
			get
			{
				// Read-only. X1 reads entry 0, the same entry that End1 uses, and X2 below reads
				// entry 1.
				double result = global::Module1.edf(global::Module1.edg(Wrapped(), 0));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe double X2
		{
			get
			{
				double result = global::Module1.edf(global::Module1.edg(Wrapped(), 1));
				global::System.GC.KeepAlive(this);
				return result;
			}
		}
	}
}
