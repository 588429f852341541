/*
 * Holds a pointer to a native assembly and frees it on disposal, unless another object owns it.
 * ReleaseWrapped acts only when no owner is set: it destroys the native assembly, deletes its
 * memory block, then nulls the pointer, so a second call does nothing. Dispose() runs this and
 * then suppresses finalization.
 */
namespace GsaAPI {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.ExceptionServices;
    using System.Runtime.CompilerServices;
    /// <summary>A disposable wrapper over <see cref="Pellenex.Data.CAssembly"/></summary>
    /// <remarks/>
    public partial class NativeObjectBase : SidAblility, System.IDisposable {
        /// <summary>
        /// A non-null owner means another object controls the native memory's lifetime, so this
        /// wrapper leaves that memory untouched.
        /// </summary>
        private Object m_owner;
        private unsafe Pellenex.Data.CAssembly* m_pWrapped;
        internal unsafe Pellenex.Data.CAssembly* Wrapped() { return this.m_pWrapped; }
        private unsafe void ReleaseWrapped()
        {
            unsafe
            {
                if ((this.m_owner == null)) {
                    {
                        Pellenex.Data.CAssembly* local;
                        Pellenex.Data.CAssembly* wrapped = this.m_pWrapped;
                        if ((wrapped != null)) 
                        {
                            local = wrapped;
                            NativeMethods.DestroyAssembly(local);
                            NativeMethods.Delete((void*)(local), 1904UL);
                            // From here on Wrapped() returns null for this object.
                            this.m_pWrapped = null;
                        }
                    }
                }
            }
        }
        private void ReleaseOnFinalize() { this.ReleaseWrapped(); }
        [HandleProcessCorruptedStateExceptions()]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing) {
            if (disposing) {
                this.ReleaseWrapped();
                
            }
            else {
                this.ReleaseWrapped();
                
            }
            
        }
        public void Dispose() {
            this.Dispose(true);
            // Finalization is suppressed because the native memory has already been released.
            // KeepAlive keeps the object reachable until Dispose(true) has finished.
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
