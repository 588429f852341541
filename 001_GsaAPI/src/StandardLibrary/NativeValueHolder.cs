using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace StandardLibrary
{
  /// <summary>
  /// 8-byte opaque value managed by native code; copy and destroy go through native helpers so
  /// native semantics apply.
  /// </summary>
  [NativeCppClass]
  [StructLayout(LayoutKind.Sequential, Size = 8)]
  internal struct NativeValueHolder
  {
    private long _data;

    [SpecialName]
    public static unsafe void CopyValue(NativeValueHolder* destination, NativeValueHolder* source)
    {
      // A null destination skips the copy without error.
      if (destination != null)
      {
        NativeMethods.StandardLibrary_NativeValueHolder_copy(destination, source);
      }
    }

    [SpecialName]
    public static unsafe void DestroyValue(NativeValueHolder* value)
    {
      NativeMethods.StandardLibrary_NativeValueHolder_destroy(value);
    }
  }
}
