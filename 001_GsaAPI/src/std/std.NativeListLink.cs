/*
 * An 8-byte value type laid out to match a native object, with static helpers that copy one
 * instance into another through bsq and destroy one in place through bsr.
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
  internal struct NativeListLink
  {
    private long storage;

    [SpecialName]
    public static unsafe void CopyLink(NativeListLink* target, NativeListLink* source)
    {
      // A null target turns the copy into a no-op, so bsq only runs with a real destination.
      if ((IntPtr) target == IntPtr.Zero)
        return;
      Module1.bsq(target, source);
    }

    [SpecialName]
    public static unsafe void DestroyLink(NativeListLink* target)
    {
      Module1.bsr(target);
    }
  }
}
