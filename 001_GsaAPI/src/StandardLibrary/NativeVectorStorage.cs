using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace StandardLibrary
{
  /// <summary>
  /// Declared 24 bytes, though only one long field is shown; the size attribute fixes the layout
  /// the native side expects.
  /// </summary>
  [NativeCppClass]
  [StructLayout(LayoutKind.Sequential, Size = 24)]
  internal struct NativeVectorStorage
  {
    private long _data;

    [SpecialName]
    public static unsafe void CopyStorage(NativeVectorStorage* destination, NativeVectorStorage* source)
    {
      // A null destination skips the copy.
      if (destination != null)
      {
        NativeMethods.StandardLibrary_NativeVectorStorage_copy(destination, source);
      }
    }

    [SpecialName]
    public static unsafe void DestroyStorage(NativeVectorStorage* storage)
    {
      NativeMethods.StandardLibrary_NativeVectorStorage_destroy(storage);
    }

    /// <summary>
    /// Declared 40 bytes to match the native layout; it has no managed members beyond placeholder
    /// storage.
    /// </summary>
    [NativeCppClass]
    [StructLayout(LayoutKind.Sequential, Size = 40)]
    internal struct _Reallocation_guard
    {
      private long _data;
    }
  }
}
