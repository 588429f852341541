using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    public partial class Prop2DBase : SidAblility, IDisposable
    {
        /// <summary>
        /// A non-null owner marks the native object as belonging to someone else, and ReleaseNative
        /// then leaves it alone.
        /// </summary>
        private object m_owner;
        private unsafe CProp2D* m_pWrapped;

        internal unsafe CProp2D* Wrapped()
        {
            return m_pWrapped;
        }

        /// <summary>
        /// Frees the native object only when this wrapper owns it. The pointer is set to null
        /// afterwards, so a second Dispose or a later finalizer does nothing.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            if (m_owner == null)
            {
                CProp2D* wrapped = m_pWrapped;
                if (wrapped != null)
                {
                    // The native object is destroyed first and its storage is freed second; the
                    // size passed to Fsdelete must match what the native allocation used.
                    Function.Fsdestroy_Prop2D(wrapped);
                    Function.Fsdelete((void*) wrapped, 528UL);
                    m_pWrapped = null;
                }
            }
        }

        /// <summary>
        /// The finalizer releases owned native memory if Dispose was never called.
        /// </summary>
        ~Prop2DBase()
        {
            Dispose(false);
        }

        /// <summary>
        /// The disposing flag is ignored, so disposing and finalizing follow the same release path.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            ReleaseNative();
        }

        public void Dispose()
        {
            Dispose(true);
            // Once the native object has been released explicitly, the finalizer is skipped.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }

    /// <summary>
    /// This class represents a 2D property in a GSA
    /// </summary>
    public class Prop2D : Prop2DBase
    {

        #region Constructors
        public Prop2D() : base()
        {
        }

        /// <summary>
        /// Wraps an existing native 2D property. A non-null owner stops this wrapper from freeing
        /// it.
        /// </summary>
        internal unsafe Prop2D(CProp2D * prop2D, 
                      Object owner) : base(prop2D, 
                                                   owner)
        {
        }

        #region GsaProp2D Methods

        /// <summary>
        /// Gets the name of this property
        /// </summary>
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
        /// <summary>
        /// Sets the colour of the property 
        /// </summary>
        public ValueType Colour
        {
            // Write-only property. The colour is converted to a COLORREF value before it is stored
            // on the named entity; ColourAsCOLORREF reads it back.
            set
            {
                unsafe
                {
                    CProp2D * _this = Wrapped();
                    uint _tmpValue = Convert.ColourRGBToCOLORREF(value);
                    Function.Fsset_NamedEntity_Colour(((NamedEntity *) _this), _tmpValue);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the type of this property
        /// </summary>
        public Property2D_Type Type
        {
            get
            {
                unsafe
                {
                    PropertyType2d result = Function.Fsget_Prop2D_Type(Wrapped());
                    GC.KeepAlive(this);
                    return (Property2D_Type) result;
                }
            }
            set
            {
                // A LOAD property has to sit on the global axis, so the axis property is reset to
                // 0 before the type changes. Otherwise an existing non-zero axis would break the
                // rule that the AxisProperty setter enforces.
                if (value == Property2D_Type.LOAD)
                {
                    unsafe
                    {
                        Function.Fsset_Prop2D_AxisProperty(Wrapped(), 
                                                           0);
                        GC.KeepAlive(this);
                    }
                }

                unsafe
                {
                    Function.Fsset_Prop2D_Type(Wrapped(), 
                                               (PropertyType2d) value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets the support type for this property (in plane or out of plane)
        /// </summary>
        public SupportType SupportType
        {
            get
            {
                unsafe
                {
                    // Support type and reference edge are both decoded from the same native
                    // support-type value.
                    SupportType result = Module1.GetManagedSupportType(Function.Fsget_Prop2D_SupportType(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the reference edge for this property
        /// </summary>
        public int ReferenceEdge
        {
            get
            {
                unsafe
                {
                        // Reads the same native value as SupportType but extracts only the
                        // reference edge part of it.
                        int result = Module1.GetReferenceEdge(Function.Fsget_Prop2D_SupportType(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets or sets the axis property for this property
        /// </summary>
        public int AxisProperty
        {
            get
            {
                unsafe
                {
                    // The native getter returns a pointer, so the value is dereferenced here.
                    int result = *(Function.Fsget_Prop2D_AxisProperty(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                        unsafe
                        {
                            // The current native type is read so that the LOAD rule can be checked
                            // before anything is written.
                            PropertyType2d ty = Function.Fsget_Prop2D_Type(Wrapped());
                            GC.KeepAlive(this);
                            // For a LOAD property only 0, the global axis, is accepted. Any other
                            // type accepts any value.
                            if (ty == PropertyType2d.LOAD && 0 != value)
                            {
                                throw new ArgumentException("The load panel should be on the global axis");
                            }
                        }

                unsafe
                {
                    Function.Fsset_Prop2D_AxisProperty(Wrapped(), 
                                                       value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the type of material for this property
        /// </summary>
        public MaterialType MaterialType
        {
            get
            {
                unsafe
                {
                    MatType result = Function.Fsget_Prop2D_MatType(Wrapped());
                    GC.KeepAlive(this);
                    return (MaterialType) result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop2D_MatType(Wrapped(), 
                                                  (MatType) value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the material grade property
        /// </summary>
        public int MaterialGradeProperty
        {
            get
            {
                unsafe
                {
                    int result = *(Function.Fsget_Prop2D_MatGradeProp(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop2D_MatGradeProp(Wrapped(), 
                                                       value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the material analysis property for this property
        /// </summary>
        public int MaterialAnalysisProperty
        {
            get
            {
                unsafe
                {
                    int result = *(Function.Fsget_Prop2D_MatAnalProp(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Prop2D_MatAnalProp(Wrapped(), 
                                                      value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets the additional offset if the Z offset has been applied
        /// </summary>
        public double AdditionalOffsetZ
        {
            get
            {
                unsafe
                {
                    // The Z offset comes from the property's reference point.
                    double result = Function.Fsget_CSecRefPoint_OffsetZ(Function.Fsget_Prop2D_RefPoint(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Returns a class to help modify 2d properties
        /// </summary>
        public Prop2DModifier PropertyModifier
        {
            get
            {
                // Each call returns a new modifier that holds this property and writes straight
                // through to it.
                return new Prop2DModifier(this);
            }
        }
        #endregion

        #region GsaProp2D Methods

        /// <summary>
        /// Gets the type of this property as a string
        /// </summary>
        /// <returns>The type</returns>
        public string TypeAsString()
        {
            unsafe
            {
                PropertyType2d tmpValue = Function.Fsget_Prop2D_Type(Wrapped());
                GC.KeepAlive(this);
                // The name comes from the managed enum, so a native value that has no managed
                // member is returned as its number.
                string result = ((Property2D_Type) (Property2D_Type) tmpValue).ToString();
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// Gets the material type of this property as a string
        /// </summary>
        /// <returns>The material type as a string</returns>
        public string MaterialTypeAsString()
        {
            unsafe
            {
                MatType tmpValue = Function.Fsget_Prop2D_MatType(Wrapped());
                GC.KeepAlive(this);
                string result = ((MaterialType) (MaterialType) tmpValue).ToString();
                GC.KeepAlive(this);
                return result;
            }
        }

        public unsafe uint ColourAsCOLORREF()
        {
            unsafe
            {
                    // Returns the stored colour as the raw COLORREF value, without converting it
                    // back.
                    uint result = Function.Fsget_Prop2D_Colour(((NamedEntity *) Wrapped()));
                    GC.KeepAlive(this);
                    return result;
            }
        }

        
        #endregion

        #endregion
    }
}
