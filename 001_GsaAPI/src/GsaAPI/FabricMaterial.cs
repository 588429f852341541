using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Wraps a native fabric material. It frees the material only when there is no owner, using the
    /// teardown call followed by a delete whose size matches the allocation.
    /// </summary>
    public unsafe partial class FabricNativeWrapper : SidAblility, IDisposable
    {
        private object m_owner; private unsafe Pellenex.Data.Design.CMatFabric *m_pWrapped; internal unsafe Pellenex.Data.Design.CMatFabric* Wrapped() { return this.m_pWrapped; } private unsafe void DestroyNative() { if ((m_owner == null)) { Pellenex.Data.Design.CMatFabric* pOwned = m_pWrapped; if ((pOwned != null)) { Pellenex.Data.Design.CMatFabric* pDel = pOwned; Module1.dvq(pDel); Module1.delete(((void*)(pOwned)), ((ulong)(2008L))); m_pWrapped = null; } } } private void FinalizeNative() { this.DestroyNative(); }
        /// <summary>
        /// Disposal and finalization free the material in the same way.
        /// </summary>
        [HandleProcessCorruptedStateExceptions()]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if ((disposing == true))
            {
                this.DestroyNative();
            }
            else
            {
                this.DestroyNative();
            }
        }

        ~FabricNativeWrapper()
        {
            this.Dispose(false);
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization stops the material from being released a second time.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }

	namespace Materials
	{
        /// <summary>
        /// Fabric material. The two design-code strings exist only on the managed side and are not
        /// written to the native material.
        /// </summary>
        public unsafe class FabricMaterial : FabricNativeWrapper
        {
            internal string _concretedesignCode;
            internal string _steeldesignCode;

            internal FabricMaterial(Pellenex.Data.Design.CMatFabric* material, object owner)
                : base(material, owner)
            {
            }
            internal string ConcreteDesignCode
            {
                get
                {
                    return _concretedesignCode;
                }
                set
                {
                    _concretedesignCode = value;
                }
            }
            internal string SteelDesignCode
            {
                get
                {
                    return _steeldesignCode;
                }
                set
                {
                    _steeldesignCode = value;
                }
            }

            /// <summary>
            /// The name is copied into a managed string on each read.
            /// </summary>
            public string Name
		    {
			    get
			    {
				    string tempRet0 = new string( Module1.dkl(((ATL.AtlBlock8*)(Module1.dki(((Pellenex.NamedEntity*)(Wrapped()))))))); 
				    GC.KeepAlive(this);
				    return tempRet0;
			    }}
		}
	}
}
