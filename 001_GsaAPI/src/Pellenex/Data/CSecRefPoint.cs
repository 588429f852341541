/*
 * Opaque 248-byte native struct, fixed by Size rather than by its one field; DestroyNative passes
 * the pointer to Module1.egq.
 */
namespace Pellenex.Data
{
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  [StructLayout(LayoutKind.Sequential, Size = 248)]
  [NativeCppClass]
  internal struct CSecRefPoint
  {
    private long _data;

    public static unsafe void DestroyNative(CSecRefPoint* refPoint)
    {
      Module1.egq(refPoint);
    }
  }
}
