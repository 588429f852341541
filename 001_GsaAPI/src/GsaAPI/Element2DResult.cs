using System.Collections.ObjectModel;

namespace GsaAPI
{
  /// <summary>
  /// Result values for a 2D element, one list entry per node.
  /// </summary>
  public class Element2DResult
  {
    public ReadOnlyCollection<Double6> Displacement;

    /// <summary>
    /// Force and moment are given as 2D tensors per node.
    /// </summary>
    public ReadOnlyCollection<Tensor2> Force;

    public ReadOnlyCollection<Tensor2> Moment;

    public ReadOnlyCollection<Tensor3> Stress;

    public ReadOnlyCollection<Vector2> Shear;
  }
}
