using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using GsaAPI;

namespace StandardLibrary
{
	/// <summary>
	/// An opaque 8-byte native value that manages its own storage. The size must match the native
	/// layout.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8), NativeCppClass]
	unsafe struct NativeCppValue
	{
	  [SpecialNameAttribute]
	  public static void CopyFrom(NativeCppValue* _0, NativeCppValue* _1)
	  {
	    // Copying into a null target does nothing.
	    if (_0 != null)
	      Module1.bsw(_0, _1);
	  }

	  [SpecialNameAttribute]
	  public static void Destroy(NativeCppValue* _0)
	  {
	    Module1.bsx(_0);
	  }

      long _Meta;
	}
}
