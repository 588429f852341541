using System;
using System.Linq;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    public partial class SectionBase : SidAblility, IDisposable
    {
        /// <summary>
        /// A non-null owner marks the native section as belonging to someone else.
        /// </summary>
        private object m_owner;
        private unsafe CSection* m_pWrapped;

        internal unsafe CSection* Wrapped()
        {
            return m_pWrapped;
        }

        ~SectionBase()
        {
            Dispose(false);
        }

        /// <summary>
        /// Dispose and the finalizer both go through ReleaseNative, so it has to tolerate being
        /// called more than once.
        /// </summary>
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

    /// <summary>
    /// Represents a cross section in a GSA model
    /// </summary>
    public class Section : SectionBase
    {
        #region Constructors

        /// <summary>
        /// Wraps an existing native section. A non-null owner ties the section's lifetime to that
        /// owner.
        /// </summary>
        internal unsafe Section(CSection * section, 
                                Object owner) : base(section, 
                                                     owner)
        {
        }
        #endregion

        #region Managed Code

        /// <summary>
        /// Gets the name of this section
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
        /// Sets the colour of the cross section
        /// </summary>
        public ValueType Colour
        {
            set
            {
                unsafe
                {
                    CSection * _this = Wrapped();
                    uint _tmpValue = Convert.ColourRGBToCOLORREF(value);
                    Function.Fsset_NamedEntity_Colour(((NamedEntity *) _this), _tmpValue);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets the type of material for this cross section
        /// </summary>
        public MaterialType MaterialType
        {
            get
            {
                unsafe
                {
                    // Index 0 selects the first entry in the section; every accessor in this class
                    // uses that same index.
                    MatType result = Function.Fsget_Section_MatType(Wrapped(), 0);
                    GC.KeepAlive(this);
                    return ((MaterialType) result);
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Section_MatType(Wrapped(), 
                                                   (MatType) value, 0);
                    GC.KeepAlive(this);
                }
            }
        }

        public BasicOffset BasicOffset
        {
            get
            {
                unsafe
                {
                    RefPt refPt = Function.Fsget_CSecRefPoint_RefPt(Function.Fsget_Section_RefPoint(Wrapped()));
                    GC.KeepAlive(this);
                    // Each native reference point maps to one managed offset, except CENTRE.
                    // CENTRE falls through to the exception, as does any value that is not listed.
                    switch (refPt)
                    {
                        case RefPt.CENTROID:
                            return BasicOffset.Centroid;
                        case RefPt.TOP_LEFT:
                            return BasicOffset.TopLeft;
                        case RefPt.TOP_CENTRE:
                            return BasicOffset.Top;
                        case RefPt.TOP_RIGHT:
                            return BasicOffset.TopRight;
                        case RefPt.LEFT_CENTRE:
                            return BasicOffset.Left;
                        case RefPt.CENTRE:
                            break;
                        case RefPt.RIGHT_CENTRE:
                            return BasicOffset.Right;
                        case RefPt.BOTTOM_LEFT:
                            return BasicOffset.BottomLeft;
                        case RefPt.BOTTOM_CENTRE:
                            return BasicOffset.Bottom;
                        case RefPt.BOTTOM_RIGHT:
                            return BasicOffset.BottomRight;
                    }
                    throw new ArgumentException("Invalid RefPt");
                }
            }
        }
    

        /// <summary>
        /// Gets or sets the material grade property for this cross section
        /// </summary>
        public int MaterialGradeProperty
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_Section_MatGradeProp(Wrapped(), 0);
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    // The setter writes through the offset object at index 0, while the getter
                    // reads the section directly. Both refer to the same first entry.
                    Function.Fsset_Section_MatGradeProp(Function.Fsget_Section_Offset(Wrapped(), 
                                                                                       0), 
                                                         value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or set the material analysis property for this cross section
        /// </summary>
        public int MaterialAnalysisProperty
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_Section_MatAnalProp(Wrapped(), 0);
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    // This works the same way as MaterialGradeProperty: the write goes through the
                    // index-0 offset object.
                    Function.Fsset_Section_MatAnalProp(Function.Fsget_Section_Offset(Wrapped(), 
                                                                                      0), value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Gets or sets the pool property for this cross section. This is used to pool cross sections for certain design code checks such as CSA A23.3 design code.
        /// </summary>
        public int Pool
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_Section_Pool(Wrapped());
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_Section_Pool(Wrapped(), 
                                                            value);
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// Returns the additional Y axis offset value resulting from the BasicOffset.
        /// </summary>
        public double AdditionalOffsetY
        {
            get
            {
                unsafe
                {
                    // The Y offset comes from the section's reference point, which is the same
                    // point that BasicOffset reads.
                    double result = Function.Fsget_CSecRefPoint_OffsetY(Function.Fsget_Section_RefPoint(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the additional Z axis offset value resulting from the BasicOffset.
        /// </summary>
        public double AdditionalOffsetZ
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_CSecRefPoint_OffsetZ(Function.Fsget_Section_RefPoint(Wrapped()));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }
        /// <summary>
        /// Gets the type of material as a string
        /// </summary>
        /// <returns>The type of material as a string</returns>
        public string MaterialTypeAsString()
        {
            unsafe
            {
                MatType tmpValue = Function.Fsget_Section_MatType(Wrapped(), 0);
                GC.KeepAlive(this);
                string result = ((MaterialType) (MaterialType) tmpValue).ToString();
                GC.KeepAlive(this);
                return result;
            }
        }

    
        /// <summary>
        /// Get the SectionProperties class which will expose section properties
        /// </summary>
        public SectionProperties Properties()
        {
            // Each call returns a new view that reads live values from this section.
            return new SectionProperties(this);
        }

        #endregion
    }

    /// <summary>
    /// Read-only view of the geometric properties of a section. Every getter queries native code
    /// again, so the values always reflect the section's current state.
    /// </summary>
    public class SectionProperties
    {
        /// <summary>
        /// Holding the section keeps it reachable for as long as this view exists.
        /// </summary>
        private Section _section;

        internal SectionProperties(Section offset)
        {
            _section = null;
            _section = offset;
        }

        /// <summary>
        /// Gets the angle between the y axis and the principle 1 axis
        /// </summary>
        public double Angle
        {
            get
            {
                unsafe
                {
                    // The index-0 offset is queried as section geometry. Each property below
                    // follows the same pattern and differs only in the property selector.
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.ANGLE);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the cross sectional area of the section
        /// </summary>
        public double Area
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.AREA);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the second moment of area about the local y axis of the section
        /// </summary>
        public double Iyy
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.IYY);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the second moment of area about the local z axis of the section
        /// </summary>
        public double Izz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.IZZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the product of inertia of the section
        /// </summary>
        public double Iyz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.IYZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the second moment of area about the major principal axis of the section
        /// </summary>
        public double Iuu
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.IUU);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }
        
        /// <summary>
        /// Gets the second moment of area about the minor principal axis of the section
        /// </summary>
        public double Ivv
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.IVV);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the torsion constant of the section
        /// </summary>
        public double J
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.J);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the warping constant of the section
        /// </summary>
        public double WarpingConstant
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.C);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the shear area of the section in the local y axis
        /// </summary>
        public double Kyy
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.KYY);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the shear area of the section in the local z axis
        /// </summary>
        public double Kzz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.KZZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the shear area of the section in the major principal axis
        /// </summary>
        public double Kuu
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.KUU);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the shear area of the section in the minor principal axis
        /// </summary>
        public double Kvv
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.KVV);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the elastic section modulus about the local y axis corresponding to the extreme tension or compression fibre
        /// </summary>
        public double Zy
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.ZY);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the plastic modulus in the local y axis of the section
        /// </summary>
        public double Zpy
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.ZPY);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the elastic section modulus about the local z axis corresponding to the extreme tension or compression fibre
        /// </summary>
        public double Zz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.ZZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the plastic modulus in the local z axis of the section
        /// </summary>
        public double Zpz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.ZPZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the radius of gyration about the y axis of the section
        /// </summary>
        public double Ry
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.RY);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the radius of gyration about the z axis of the section
        /// </summary>
        public double Rz
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.RZ);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the external surface area per unit length for the section. This value can be used in certain design codes, such as the CSA S16 code for determining the Resistance Classification purely on width-thickness ratios.
        /// </summary>
        public double SurfaceAreaPerLength
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.SURFACE_AREA_PER_LENGTH);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the volume per unit length for the section.
        /// </summary>
        public double VolumePerLength
        {
            get
            {
                unsafe
                {
                    double result = Function.Fsget_SecGeom_Property(((CSecGeom *) Function.Fsget_Section_Offset(_section.Wrapped(), 0)), 
                                                                           0d, Pellenex.Data.section.Property.VOLUME_PER_LEN);
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

    }

    /// <summary>
    /// Represents the cross section modifier attributes for a cross section
    /// </summary>
    public class SectionModifierAttribute : IDisposable
    {
        /// <summary>
        /// Unlike Prop2DModifierAttribute, this constructor accepts any value, including negative
        /// ones.
        /// </summary>
        public SectionModifierAttribute(SectionModifierOptionType iOption, double dValue)
        {
            m_iOption = iOption;
            m_dValue = dValue;
        }

        /// <summary>
        /// The empty finalizer releases nothing, and Dispose suppresses it.
        /// </summary>
        ~SectionModifierAttribute()
        {
        }
        /// <summary>
        /// When the parameterless constructor is used, these initialisers give BY 1.
        /// </summary>
        SectionModifierOptionType m_iOption = SectionModifierOptionType.BY;
        double m_dValue = 1;

        public SectionModifierAttribute() : base()
        {
        }
    
        /// <summary>
        /// Gets the option type for scaling this cross section
        /// </summary>
        public SectionModifierOptionType Option
        {
            get
            {
                return m_iOption;
            }
        }

        /// <summary>
        /// Gets the scaling value for this cross section
        /// </summary>
        public double Value
        {
            get
            {
                return m_dValue;
            }
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
