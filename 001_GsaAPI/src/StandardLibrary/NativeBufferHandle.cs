using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace StandardLibrary
{
  /// <summary>
  /// Its first 8 bytes hold a native buffer address; zero means no buffer.
  /// </summary>
  [NativeCppClass]
  [StructLayout(LayoutKind.Sequential, Size = 8)]
  internal struct NativeBufferHandle
  {
    private long _buffer;

    [SpecialName]
    public static unsafe void CopyBuffer(NativeBufferHandle* destination, NativeBufferHandle* source)
    {
      if (destination != null)
      {
        NativeMethods.StandardLibrary_NativeBufferHandle_copy(destination, source);
      }
    }

    [SpecialName]
    public static unsafe void ReleaseBuffer(NativeBufferHandle* handle)
    {
      // Reads the address stored in the handle; only a non-zero address is freed.
      ulong address = (ulong)(*(long*)handle);
      if (address != 0UL)
      {
        // The delete size must match the native buffer allocation.
        NativeMethods.delete((void*)address, 32UL);
      }
    }
  }
}
