/*
 * Wraps a native spring property of type Torsional. Its stiffness is stored in the XX direction
 * slot, the rotational slot used by this class. Both constructors fix the spring type.
 */
using System;
using msclr;

namespace GsaAPI
{
  /// <summary>
  /// Represents a spring property of spring type Torsional.
  /// </summary>
  /// <seealso cref="SpringProperty"/>
  public unsafe class TorsionalSpringProperty : SpringProperty
  {
    #region Public Methods
    /// <summary>
    /// Initializes a new instance of the <see cref="TorsionalSpringProperty"/> class.
    /// </summary>
    public TorsionalSpringProperty() : base(Pellenex.Data.SpringType.GSA_Torsional) { }
    #endregion

    #region Internal Constructors

    /// <summary>
    /// Wraps an existing native spring property with an owner; the type is always Torsional.
    /// </summary>
    internal TorsionalSpringProperty(Pellenex.Data.CSpringProp* springProp, Object Owner) : base(springProp, Owner, Pellenex.Data.SpringType.GSA_Torsional) { }

    #endregion

    #region Public Properties

    /// <summary>
    /// Gets or sets the torsional spring stiffness.
    /// </summary>
    /// <value>
    /// The spring stiffness.
    /// </value>
    public double Stiffness
    {
      // Torsional stiffness is read from direction XX rather than X.
      get { double value = Geometry.Wrapper.WrapSpringProp.getStiffness(Wrapped(), Pellenex.Direction.XX); GC.KeepAlive(this);return value; }
      // CheckEditability runs before the XX stiffness is written.
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSpringProp.setStiffness(Wrapped(), Pellenex.Direction.XX, value); GC.KeepAlive(this); }
    }

    #endregion
  }
}
