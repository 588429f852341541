/*
 * Opaque 8-byte native struct whose static helpers pass pointers to Module1.buv and Module1.buw;
 * CopyFrom does nothing when target is null.
 */
namespace std
{
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  [StructLayout(LayoutKind.Sequential, Size = 8)]
  [NativeCppClass]
  internal struct NativeOwnedPointer
  {
    private long _pointer;

    public static unsafe void CopyFrom(NativeOwnedPointer* target, NativeOwnedPointer* source)
    {
      if (target != null)
      {
        Module1.buv(target, source);
      }
    }

    public static unsafe void Release(NativeOwnedPointer* pointer)
    {
      Module1.buw(pointer);
    }
  }
}
