namespace gsa_statica_link
{
    /// <summary>
    /// Values are result data references for 1D element forces; the gap between FZ and MXX is in
    /// the numbering itself, so values must not be renumbered.
    /// </summary>
    public enum ForceComponentEnum
    {
        REF_FORCE_EL1D_FX = 14002001, // 1D element saved axial force
        REF_FORCE_EL1D_FY = 14002002, // 1D element saved Y shear force
        REF_FORCE_EL1D_FZ = 14002003, // 1D element saved Z shear force			
        REF_FORCE_EL1D_MXX = 14002005, // 1D element saved torsional moment
        REF_FORCE_EL1D_MYY = 14002006, // 1D element saved bending moment about local yy
        REF_FORCE_EL1D_MZZ = 14002007, // 1D element saved bending moment about local zz
    };
}
