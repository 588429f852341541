/*
 * An 8-byte value type laid out to match a native object, with static helpers that copy one
 * instance into another through bso and destroy one in place through bsp.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;

namespace std
{
  [StructLayout(LayoutKind.Sequential, Size = 8)]
  [NativeCppClass]
  internal struct NativeHandle
  {
    private long storage;

    [SpecialName]
    public static unsafe void CopyHandle(NativeHandle* target, NativeHandle* source)
    {
      // A null target turns the copy into a no-op, so bso only runs with a real destination.
      if ((IntPtr) target == IntPtr.Zero)
        return;
      Module1.bso(target, source);
    }

    [SpecialName]
    public static unsafe void DestroyHandle(NativeHandle* target)
    {
      Module1.bsp(target);
    }
  }
}
