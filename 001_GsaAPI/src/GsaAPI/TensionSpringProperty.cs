/*
 * Wraps a native spring property of type Tension. Its single stiffness is stored in the X
 * direction slot of the native record. Both constructors fix the spring type passed to
 * SpringProperty.
 */
using System;
using msclr;

namespace GsaAPI
{
  #region TensionSpringProperty

  /// <summary>
  /// Represents a spring property of spring type Tension.
  /// </summary>
  /// <seealso cref="SpringProperty"/>
  public unsafe class TensionSpringProperty : SpringProperty
  {
    #region Public Methods
    /// <summary>
    /// Initializes a new instance of the <see cref="TensionSpringProperty"/> class.
    /// </summary>
    public TensionSpringProperty() : base(Pellenex.Data.SpringType.GSA_Tension) { }

    #endregion

    #region Internal Constructors

    /// <summary>
    /// Wraps an existing native spring property under the given owner, with the type fixed to
    /// Tension.
    /// </summary>
    internal TensionSpringProperty(Pellenex.Data.CSpringProp* springProp, Object Owner) : base(springProp, Owner, Pellenex.Data.SpringType.GSA_Tension) { }

    #endregion

    #region Public Properties

    /// <summary>
    /// Gets or sets the tension spring stiffness.
    /// </summary>
    /// <value>
    /// The spring stiffness.
    /// </value>
    public double Stiffness
    {
      // Tension stiffness lives in the X direction of the native record; other directions are not
      // exposed.
      get { double value = Geometry.Wrapper.WrapSpringProp.getStiffness(Wrapped(), Pellenex.Direction.X); GC.KeepAlive(this);return value; }
      // CheckEditability runs before the X stiffness is written.
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSpringProp.setStiffness(Wrapped(), Pellenex.Direction.X, value); GC.KeepAlive(this); }
    }

    #endregion

  }
  #endregion
}
