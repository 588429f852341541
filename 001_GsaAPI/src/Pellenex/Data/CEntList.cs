/*
 * Gives managed code an opaque value type whose explicit size matches the native entity list, so
 * it can be handled through pointers. A static helper hands a list pointer to the native destroy
 * routine. The nested error and index structs follow the same pattern: each only fixes a byte
 * size, so none of their members can be read from C#.
 */
namespace Pellenex.Data {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using Pellenex;
    using System.Runtime.CompilerServices;
    
    /// <summary>CEntList Structure</summary>
    /// <remarks/>
    [StructLayout(LayoutKind.Sequential, Size=496)]
    [NativeCppClass()]
    [UnsafeValueType()]
    internal partial struct CEntList {
        private Int64 _FILLER;
        [SpecialName()]
        public static unsafe void ReleaseNativeList(CEntList* list) {
            NativeMethods.DestroyEntList(list);
        }
        /// <summary>CorruptError Structure</summary>
        /// <remarks/>
        [StructLayout(LayoutKind.Sequential, Size=4)]
        [CLSCompliant(false)]
        [NativeCppClass()]
        public struct CorruptError {
            private Int32 _FILLER;
        }
        
        /// <summary>Index Structure</summary>
        /// <remarks/>
        [StructLayout(LayoutKind.Sequential, Size=8)]
        [CLSCompliant(false)]
        [NativeCppClass()]
        public struct Index {
            private Int64 _FILLER;
        }
        
        /// <summary>LexicalError Structure</summary>
        /// <remarks/>
        [StructLayout(LayoutKind.Sequential, Size=8)]
        [CLSCompliant(false)]
        [NativeCppClass()]
        public struct LexicalError {
            /// <summary>
            /// The explicit Size of 8 pads this 4-byte field to 8 bytes, so the managed size
            /// differs from the field's size.
            /// </summary>
            private Int32 _FILLER;
        }
        
        /// <summary>ReferenceError Structure</summary>
        /// <remarks/>
        [StructLayout(LayoutKind.Sequential, Size=4)]
        [CLSCompliant(false)]
        [NativeCppClass()]
        public struct ReferenceError {
            private Int32 _FILLER;
        }
        
        /// <summary>SyntaxError Structure</summary>
        /// <remarks/>
        [StructLayout(LayoutKind.Sequential, Size=4)]
        [CLSCompliant(false)]
        [NativeCppClass()]
        public struct SyntaxError {
            private Int32 _FILLER;
        }
    }
}
