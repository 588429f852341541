using System.Collections.ObjectModel;

namespace GsaAPI
{
  /// <summary>
  /// Draw result exposing its lines.
  /// </summary>
  public class GraphicDrawResult : NativeGraphicDrawResultHandle
  {
    /// <summary>
    /// Each line is created with this result as owner, so the lines never free native memory
    /// themselves and rely on this result staying alive.
    /// </summary>
    public unsafe ReadOnlyCollection<GsaAPI.Line> Lines => ContainerHelper.ToReadOnlyCollectionOfManagedType((StandardLibrary.NativeLineCollection*)Wrapped(), this);
  }
}
