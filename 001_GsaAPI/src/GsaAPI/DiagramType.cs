namespace GsaAPI
{
  /// <summary>
  /// Codes read as group and quantity: for example 14002006 sits in the element force group 14002
  /// as item 6, and 18001501 in the assembly drift group 18001 as item 501. Values within a group
  /// are not contiguous and are not sorted by declaration order, so match them only by exact value.
  /// </summary>
  public enum DiagramType
  {
    // element forces and moments
    AxialForceFx = 14002001,
    ShearForceFy = 14002002,
    ShearForceFz = 14002003,
    TorsionMxx   = 14002005,
    MomentMyy    = 14002006,
    MomentMzz    = 14002007,
    ResolvedShearFyz  = 14002009,
    ResolvedMomentMyz = 14002010,

    // element displacement
    TranslationUx = 14001001,
    TranslationUy = 14001002,
    TranslationUz = 14001003,
    ResolvedTranslationU = 14001004,
    RotationRxx = 14001005,
    RotationRyy = 14001006,
    RotationRzz = 14001007,
    ResolvedRotationR = 14001008,

    // element stress and strains
    AxialStressA          = 14003001,
    ShearStressSy         = 14003002,
    ShearStressSz         = 14003003,
    BendingStressByPositiveZ = 14003004,
    BendingStressByNegativeZ = 14003005,
    BendingStressBzPositiveY = 14003006,
    BendingStressBzNegativeY = 14003007,
    CombinedStressC1         = 14003008,
    CombinedStressC2         = 14003009,
    ElasticShearStressSEy    = 14003201,
    ElasticShearStressSEz    = 14003202,
    TorsionalStressSt        = 14003203,
    VonMisesStress           = 14003204,
    // Nodal Loads
    LoadNodalForce = 2002001,
    LoadNodalMoment = 2002002,
    LoadNodalDisplacementTranslation = 2002003,
    LoadNodalDisplacementRotation = 2002004,
    LoadNodalSettlementTranslation = 2002005,
    LoadNodalSettlementRotation = 2002006,

    // load 1D
    Load1dPointForce        = 2003001,
    Load1dPointMoment       = 2003002,
    Load1dPatchForce        = 2003003,
    Load1dPatchMoment       = 2003004,
    /// <summary>
    /// Thermal codes 11 and 12 are declared ahead of codes 5 to 10 in this group.
    /// </summary>
    Load1dThermalUniform    = 2003011,
    Load1dThermalGradient   = 2003012,
    Load1dPrestressForce    = 2003005,
    Load1dPrestressMoment   = 2003006,
    Load1dInitialStrain     = 2003007,
    Load1dLackOfFit         = 2003008,
    Load1dDistortionTranslation = 2003009,
    Load1dDistortionRotation    = 2003010,

    // load 2D
    Load2dFacePointForce     = 2004001,
    Load2dFacePressure       = 2004002,
    Load2dEdgePressure       = 2004003,
    Load2dPreStressPointForce = 2004004,
    Load2dPreStressMoment     = 2004005,
    Load2dStrain             = 2004006,
    Load2dThermalUniform     = 2004007,
    Load2dThermalGradient    = 2004008,

    // load 3D
    Load3dFacePressure  = 2005001,
    Load3dThermalUniform = 2005002,
    Load3dThermalGradient = 2005003,

    // grid load
    LoadGridPoint        = 2001001,
    LoadGridLine         = 2001101,
    LoadGridArea         = 2001201,

    // assembly displacement
    AssemblyDisplacementUx  = 18001401,
    AssemblyDisplacementUy  = 18001402,
    AssemblyDisplacementUz  = 18001403,
    ResolvedAssemblyDisplacementU = 18001404,
    AssemblyRotationRxx = 18001405,
    AssemblyRotationRyy = 18001406,
    AssemblyRotationRzz = 18001407,
    ResolvedAssemblyRotationR = 18001408,

    // assembly drifts
    AssemblyDriftX    = 18001501,
    AssemblyDriftY    = 18001502,
    ResolvedAssemblyDrift = 18001504,
    AssemblyDriftXY    = 18001509,

    // assembly drift index
    AssemblyDriftIndexX    = 18001601,
    AssemblyDriftIndexY    = 18001602,
    ResolvedAssemblyDriftIndex = 18001604,
    AssemblyDriftIndexXY    = 18001609,

    // assembly forces and moments
    AssemblyAxialForceFx  = 18002001,
    AssemblyShearForceFy  = 18002002,
    AssemblyShearForceFz  = 18002003,
    AssemblyTorsionMxx    = 18002005,
    AssemblyMomentMyy     = 18002006,
    AssemblyMomentMzz     = 18002007,
  }
}
