using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace StandardLibrary
{
    [StructLayout(LayoutKind.Sequential, Size = 8)]
    [NativeCppClass]
    internal struct NativeCopyHolder
    {
        private long _m_Rep;

        [SpecialName]
        public static unsafe void CopyFrom(NativeCopyHolder* target, NativeCopyHolder* source) {
            if (target != null) {
                Module1.bsd(target, source);
            }
        }

        [SpecialName]
        public static unsafe void Destroy(NativeCopyHolder* target) {
            Module1.bse(target);
        }
    }
}
