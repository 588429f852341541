using System;

namespace GsaAPI
{
  /// <summary>
  /// Managed view of a native graphics triangle.
  /// </summary>
  public class Triangle : NativeTriangleHandle
  {
    #region Internal functionality
    internal unsafe Triangle(Pellenex.Triangle* triangle, object owner) : base(triangle, owner)
    {
    }
    #endregion
    public unsafe ValueType Colour
    {
      get
      {
        // The colour is read from the start of the native triangle as a COLORREF.
        return Convert.COLORREFtoColour((uint*)Wrapped());
      }
    }
  }
}
