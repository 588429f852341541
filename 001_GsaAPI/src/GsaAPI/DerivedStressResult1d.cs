namespace GsaAPI
{
  /// <summary>
  /// Derived stress values of a 1D Element.
  /// </summary>
  public struct DerivedStressResult1d
  {
    /// <summary>
    /// Derived stresses of a 1D element, one record per position.
    /// </summary>
    public double ElasticShearStressSEy;
    public double ElasticShearStressSEz;
    public double TorsionalStressSt;
    public double VonMisesStress;
  }
}
