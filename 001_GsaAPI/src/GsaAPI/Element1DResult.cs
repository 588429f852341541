using System.Collections.ObjectModel;

namespace GsaAPI
{
  /// <summary>
  /// Result values for a 1D Element.
  /// </summary>
  public class Element1DResult
  {
    /// <summary>
    /// A list of values for every Node of the Element
    /// defining its deflection with respect to global axes.
    /// </summary>
    public ReadOnlyCollection<Double6> Displacement;

    /// <summary>
    /// A list of values for every Node of the Element
    /// defining its forces.
    /// </summary>
    public System.Collections.ObjectModel.ReadOnlyCollection<Double6> Force;

    /// <summary>
    /// A list of values defining the stress of the Element
    /// at each of its Nodes.
    /// </summary>
    internal ReadOnlyCollection<StressResult1d> Stress;

    /// <summary>
    /// Internal, like Stress; callers outside the assembly cannot read it.
    /// </summary>
    internal ReadOnlyCollection<DerivedStressResult1d> DerivedStress;

    /// <summary>
    /// A list of floats defining the strain energy density of the Element,
    /// at each of its Nodes, as the change in shape and strain energy per unit volume.
    /// </summary>
    public ReadOnlyCollection<double> StrainEnergyDensity;

    /// <summary>
    /// A float defining the total average strain energy density of the Element.
    /// </summary>
    public double AverageStrainEnergyDensity;
  }
}
