/*
 * A disposable wrapper around a native unit pointer. The internal constructor stores the pointer
 * and the optional owner as given. Both Dispose paths call ReleaseWrapped, and the public Dispose
 * then suppresses finalization.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

namespace GsaAPI
{
    /// <summary>A <see cref="IDisposable"/>  alias  for a Unit</summary>
    /// <remarks/>
    public partial class NativeUnitWrapper : IDisposable {
        private Object m_owner;
        private unsafe Pellenex.Data.CUnit* m_pWrapped;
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
        ~NativeUnitWrapper() {
            this.Dispose(false);
        }
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(this);
            // KeepAlive keeps the wrapper reachable until Dispose has finished running.
            System.GC.KeepAlive(this);
        }
            internal unsafe Pellenex.Data.CUnit* Wrapped() { return this.m_pWrapped; }
            /// <summary>
            /// The pointer is neither copied nor checked; the wrapper uses the same native unit the
            /// caller passed in.
            /// </summary>
            internal unsafe NativeUnitWrapper(Pellenex.Data.CUnit* wrapped, Object owner) {
                this.m_owner = owner;
                this.m_pWrapped = wrapped;
            }
    }
}
