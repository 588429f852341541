using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    public partial class Prop3DBase : SidAblility, IDisposable
    {
        /// <summary>
        /// A non-null owner marks the native object as belonging to someone else, and ReleaseNative
        /// then leaves it alone.
        /// </summary>
        private object m_owner;
        private unsafe CProp3D* m_pWrapped;

        internal unsafe CProp3D* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native object only when this wrapper owns it. The pointer is set to null
        /// afterwards, so repeated release calls do nothing.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            if (m_owner == null)
            {
                CProp3D* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    Function.Fsdestroy_Prop3D(wrapped);
                    // The size passed to Fsdelete must match the native allocation size.
                    Function.Fsdelete((void*) wrapped, 184UL);
                    m_pWrapped = null;
                }
            }
        }

        /// <summary>
        /// The finalizer releases owned native memory if Dispose was never called.
        /// </summary>
        ~Prop3DBase()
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

    public class Prop3D : Prop3DBase
    {
        #region ore_sidget_instance_functions
        public Prop3D() : base()
        {
        }

        /// <summary>
        /// Wraps an existing native 3D property. A non-null owner stops this wrapper from freeing
        /// it.
        /// </summary>
        internal unsafe Prop3D(CProp3D * prop3D, 
                               Object owner) : base(prop3D, 
                                                           owner)
        {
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

        #region Writable_properties
        /// <summary>
        /// Sets the colour of the property 
        /// </summary>
        public ValueType Colour
        {
            // Write-only property. The colour is converted to a COLORREF value before it is
            // stored.
            set
            {
                unsafe
                {
                    CProp3D * _this = Wrapped();
                    uint _tmpValue = Convert.ColourRGBToCOLORREF(value);
                    Function.Fsset_NamedEntity_Colour(((NamedEntity *) _this), _tmpValue);
                    GC.KeepAlive(this);
                }
            }
        }

        public int AxisProperty
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_Prop3D_AxisProperty(Wrapped());
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop3D_AxisProperty(Wrapped(), 
                                                       value);
                    GC.KeepAlive(this);
                }
            }
        }

        public MaterialType MaterialType
        {
            get
            {
                unsafe
                {
                    MatType result = Function.Fsget_Prop3D_MatType(Wrapped());
                    GC.KeepAlive(this);
                    return (MaterialType) result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop3D_MatType(Wrapped(), 
                                                  (MatType) value);
                    GC.KeepAlive(this);
                }
            }
        }

        public int MaterialGradeProperty
        {
            get
            {
                unsafe
                {
                    // This native getter returns a pointer that is dereferenced here, unlike the
                    // analysis-property getter below, which returns the value directly.
                    int result = *(Function.Fsget_Prop3D_MatGradeProp(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop3D_MatGradeProp(Wrapped(), 
                                                       value);
                    GC.KeepAlive(this);
                }
            }
        }

        public int MaterialAnalysisProperty
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_Prop3D_MatAnalProp(Wrapped());
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop3D_MatAnalProp(Wrapped(),
                                                      value);
                    GC.KeepAlive(this);
                }
            }
        }
        #endregion

        #region Helper_functions

        /// <summary>
        /// Gets the type of this property as a string
        /// </summary>
        /// <returns>The type</returns>
        public string TypeAsString()
        {
            unsafe
            {
                Prop3dType tmpValue = Function.Fsget_Prop3D_Type(Wrapped());
                GC.KeepAlive(this);
                string result = ((Property3D_Type) (Property3D_Type) tmpValue).ToString();
                GC.KeepAlive(this);
                return result;
            }
        }

        public string MaterialTypeAsString()
        {
            unsafe
            {
                MatType tmpValue = Function.Fsget_Prop3D_MatType(Wrapped());
                GC.KeepAlive(this);
                string result = ((MaterialType) (MaterialType) tmpValue).ToString();
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// The returned modifier holds a pointer into this property's native data but not this
        /// wrapper itself. It should only be used while this property is alive.
        /// </summary>
        public Prop3DModifier PropertyModifier()
        {
            unsafe
            {
                Pellenex.Data.CProp3D * _this = Wrapped();
                CProp3dMod * _tmp = Function.Fsget_Prop3D_PropModPtr(_this);
                GC.KeepAlive(this);
                return (new Prop3DModifier(_tmp));
            }
        }

        #endregion
    }
}
