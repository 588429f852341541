using System.Collections.ObjectModel;

namespace GsaAPI
{
  /// <summary>
  /// Result values for a 3D element; displacement has only three translations.
  /// </summary>
  public class Element3DResult
  {
    public ReadOnlyCollection<Double3> Displacement;

    public ReadOnlyCollection<Tensor3> Stress;
  }
}
