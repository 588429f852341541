namespace GsaAPI
{
  /// <summary>
  /// Diagram specification whose list definition is read from native memory.
  /// </summary>
  public class DiagramSpecification : NativeDiagramSpecificationHandle
  {
    public DiagramSpecification() : base()
    { }
    internal unsafe DiagramSpecification(Pellenex.DiagramSpecification* specification, object owner) : base(specification,owner) { }
    /// <summary>
    /// The list definition is read from the start of the native specification and copied into a new
    /// managed string on each call.
    /// </summary>
    public unsafe string ListDefinition => new string(((ATL.AtlBlock8*)this.Wrapped())->GetString());
  }
}
