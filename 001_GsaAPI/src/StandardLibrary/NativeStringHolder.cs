using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace StandardLibrary
{
  /// <summary>
  /// 8-byte opaque native string holder; copy and destroy go through native helpers so the string
  /// buffer is handled natively.
  /// </summary>
  [NativeCppClass]
  [StructLayout(LayoutKind.Sequential, Size = 8)]
  internal struct NativeStringHolder
  {
    private long _data;

    [SpecialName]
    public static unsafe void CopyStringValue(NativeStringHolder* destination, NativeStringHolder* source)
    {
      // A null destination skips the copy without error.
      if (destination != null)
      {
        NativeMethods.StandardLibrary_NativeStringHolder_copy(destination, source);
      }
    }

    [SpecialName]
    public static unsafe void DestroyStringValue(NativeStringHolder* value)
    {
      NativeMethods.StandardLibrary_NativeStringHolder_destroy(value);
    }
  }
}
