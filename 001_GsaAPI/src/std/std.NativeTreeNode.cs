/*
 * An 8-byte value type laid out to match a native object, with static helpers that copy one
 * instance into another through bsu and destroy one in place through bsv.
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
  internal struct NativeTreeNode
  {
    private long storage;

    [SpecialName]
    public static unsafe void CopyNode(NativeTreeNode* target, NativeTreeNode* source)
    {
      // A null target turns the copy into a no-op, so bsu only runs with a real destination.
      if ((IntPtr) target == IntPtr.Zero)
        return;
      Module1.bsu(target, source);
    }

    [SpecialName]
    public static unsafe void DestroyNode(NativeTreeNode* target)
    {
      Module1.bsv(target);
    }
  }
}
