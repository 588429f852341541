/*
 * Exposes the section modifier settings of a native section analysis record. Every property reads
 * or writes through Wrapped() and then calls GC.KeepAlive(this). Setters call CheckEditability
 * before writing. The stiffness and volume modifier getters copy the native option and value into
 * new SectionModifierAttribute objects.
 */
using System;
using msclr;

namespace GsaAPI
{
  #region SectionModifier
  /// <summary>
  /// Section modifier component is a separate structure that is
  /// part of the 1D structural element.
  /// </summary>
  /// <seealso cref="Model"/>
  public unsafe class SectionModifier : SectionAnalysisBase
  {
    #region Public Methods
    /// <summary>
    /// Initialises a new instance of the <see cref="SectionModifier"/> class.
    /// </summary>
    public SectionModifier() { }
    #endregion

    #region Internal Constructor

    /// <summary>
    /// Hands the pointer and owner to the base. With a non-null owner, disposing this wrapper
    /// leaves the native data in place.
    /// </summary>
    internal SectionModifier(Pellenex.Data.CSecAnalysis* sectionModifier, Object owner) : base(sectionModifier, owner) { }

    #endregion

    #region Public Properties

    /// <summary>
    /// Gets or sets a value indicating whether the st venant torsion component is centroid or shear centre.
    /// </summary>
    /// <value>
    /// <c>true</c> if is node option centroid; otherwise, <c>false</c>.
    /// </value>
    public bool IsReferencePointCentroid
    {
      // GC.KeepAlive(this) keeps the wrapper from being collected while the native call still uses
      // its pointer. Without it, a wrapper with no owner could have its data freed in mid-call.
      get { bool value = Geometry.Wrapper.WrapSecAnalysis.getNodeOptionCentroid(Wrapped()); GC.KeepAlive(this); return value; }
      // CheckEditability runs before the native value is written.
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSecAnalysis.setNodeOptionCentroid(Wrapped(), value); GC.KeepAlive(this); }
    }

    public SectionModifierAttribute AreaModifier
    {
      // Fetches the native modifier record for the area property and copies its option and value.
      // The returned attribute is a snapshot with no setters, so later native changes do not show
      // in it.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Area); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public bool IsBendingAxesPrincipal
    {
      // Reports whether bending is taken about the principal axes, as stored natively.
      get { bool value = Geometry.Wrapper.WrapSecAnalysis.getPrincipalAxes(Wrapped()); GC.KeepAlive(this); return value; }
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSecAnalysis.setPrincipalAxes(Wrapped(), value); GC.KeepAlive(this); }
    }

    public SectionModifierAttribute I11Modifier
    {
      // I11 is read from the native Iyy entry, so axis 1 here maps to y.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Iyy); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public SectionModifierAttribute I22Modifier
    {
      // I22 is read from the native Izz entry, so axis 2 maps to z.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Izz); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public SectionModifierAttribute JModifier
    {
      // Reads the torsion constant entry E_J.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_J); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public SectionModifierAttribute K11Modifier
    {
      // K11 is read from the native Ky entry, following the same axis mapping as I11.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Ky); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public SectionModifierAttribute K22Modifier
    {
      // K22 is read from the native Kz entry.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Kz); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    public SectionModifierAttribute VolumeModifier
    {
      // The volume modifier comes from the E_Volume entry.
      get { Pellenex.Data.CSecMod* modifier = Geometry.Wrapper.WrapSecAnalysis.getModifier(Wrapped(), Pellenex.Data.section.Property.E_Volume); SectionModifierAttribute value = new GsaAPI.SectionModifierAttribute((SectionModifierOptionType)Geometry.Wrapper.WrapModifier.getOpt(modifier), Geometry.Wrapper.WrapModifier.getValue(modifier)); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets or sets the additional mass.
    /// </summary>
    /// <value>
    /// The additional mass.
    /// </value>
    public Double AdditionalMass
    {
      // The mass value is passed through unchanged in both directions.
      get { double value = Geometry.Wrapper.WrapSecAnalysis.getMass(Wrapped()); GC.KeepAlive(this);return value; }
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSecAnalysis.setMass(Wrapped(), value); GC.KeepAlive(this); }
    }

    /// <summary>
    /// Gets or sets the internal stress calculation option.
    /// </summary>
    /// <value>
    /// The <see cref="SectionModifierStressType"/> stress option.
    /// </value>
    public SectionModifierStressType StressOption
    {
      // The native ModStress value is cast to SectionModifierStressType by its underlying number,
      // so both enums must keep matching numeric values.
      get { Pellenex.ModStress value = Geometry.Wrapper.WrapSecAnalysis.getStressCalc(Wrapped()); GC.KeepAlive(this);return (SectionModifierStressType)(value); }
      // The reverse cast relies on the same numeric correspondence between the enums.
      set { if (this != null) { CheckEditability(); } Geometry.Wrapper.WrapSecAnalysis.setStressCalc(Wrapped(), (Pellenex.ModStress)(value)); GC.KeepAlive(this); }
    }

    #endregion

  }
  #endregion
}
