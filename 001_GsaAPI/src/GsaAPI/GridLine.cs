using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Grid line exposing its label and shape.
  /// </summary>
  public class GridLine : NativeGridLineHandle
  {
    #region Internal functionality
    internal unsafe GridLine(CGridLine* gridLine, object owner) : base(gridLine, owner)
    {
    }
    #endregion

    /// <summary>
    /// The label is the native entity name.
    /// </summary>
    public unsafe string Label => new string(((ATL.AtlBlock8*)((NamedEntity*)this.Wrapped())->GetName())->GetString());
    public unsafe GridLineShape Shape
    {
      get
      {
        // Any non-zero value in this native attribute is read as an arc; zero means a straight
        // line.
        if (((BaseEntity*)this.Wrapped())->GetAttribute(0, 1u) != 0u)
        {
          return GridLineShape.Arc;
        }
        return GridLineShape.Line;
      }
    }
  }
}
