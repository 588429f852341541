using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Graphic specification giving access to the entities it covers.
  /// </summary>
  public class GraphicSpecification : NativeGraphicSpecificationHandle
  {
    public GraphicSpecification() : base() { }
    internal unsafe GraphicSpecification(Pellenex.GraphicSpecification* specification, object owner) : base(specification, owner) { }
    /// <summary>
    /// The entity list is converted from the start of the native specification on each call.
    /// </summary>
    public unsafe EntityList Entities => NativeModule.ToEntityList((CEntList*)this.Wrapped());
  }
}
