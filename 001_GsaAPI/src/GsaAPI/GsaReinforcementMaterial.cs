using System;
using Pellenex;
using Pellenex.Data.Design;

namespace GsaAPI
{
    public partial class ReinforcementBase : SidAblility, IDisposable
    {
        /// <summary>
        /// A non-null owner marks the native material as belonging to someone else, and
        /// ReleaseNative then leaves it alone.
        /// </summary>
        private object m_owner;
        private unsafe CMatRebar* m_pWrapped;

        internal unsafe CMatRebar* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native material only when this wrapper owns it. The pointer is set to null
        /// afterwards, so repeated release calls do nothing.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            if (m_owner == null)
            {
                CMatRebar* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    Function.Fsdestroy_MatRebar(wrapped);
                    // The size passed to Fsdelete must match the native allocation size.
                    Function.Fsdelete((void*) wrapped, 2184UL);
                    m_pWrapped = null;
                }
            }
        }

        ~ReinforcementBase()
        {
            Dispose(false);
        }

        protected virtual void Dispose(bool disposing)
        {
            ReleaseNative();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}

namespace GsaAPI.Materials
{
    /// <summary>
    /// This class represents a reinforcement material
    /// </summary>
    public class ReinforcementMaterial : ReinforcementBase
    {
        #region ore_sidget_instance_functions
        /// <summary>
        /// Wraps an existing native rebar material. A non-null owner stops this wrapper from
        /// freeing it.
        /// </summary>
        internal unsafe ReinforcementMaterial(CMatRebar * material,
                                              Object owner) : base(material,
                                                                   owner)
        {
        }

        /// <summary>
        /// The design codes are held only on the managed side and are never passed to the native
        /// material.
        /// </summary>
        internal string _concretedesignCode;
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

        internal string _steeldesignCode;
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

        public string Name
        {
            get
            {
                unsafe
                {
                    string result = (new string(Function.Fsget_String_Buffer((ATL.AtlBlock8 *) Function.Fsget_NamedEntity_Name(((NamedEntity *) Wrapped())))));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }
        #endregion
    }
}
