/*
 * An opaque managed view of a native unit, sized to its native layout, with a helper that passes a
 * unit pointer to the native destroy routine.
 */
namespace Pellenex.Data {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using Pellenex;
    using System.Runtime.CompilerServices;
    
    /// <summary>CUnit Structure</summary>
    /// <remarks/>
    [StructLayout(LayoutKind.Sequential, Size=952)]
    [CLSCompliant(false)]
    [NativeCppClass()]
    [UnsafeValueType()]
    internal struct CUnit {
        private Int64 _FILLER;
            [SpecialName()]
            public static unsafe void ReleaseNative(CUnit* unit) {
                NativeMethods.DestroyUnit(unit);
            }
    }
}
