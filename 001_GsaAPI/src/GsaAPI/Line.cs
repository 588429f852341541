using System;

namespace GsaAPI
{
  /// <summary>
  /// Managed view of a native graphics line.
  /// </summary>
  public class Line : NativeLineHandle
  {
    #region Internal functionality

    internal unsafe Line(Pellenex.Line* line, object owner) : base(line, owner)
    {
    }

    #endregion
    public unsafe ValueType Colour
    {
      get
      {
        // The colour is read from the first four bytes of the native line as a COLORREF.
        return Convert.COLORREFtoColour((uint*)Wrapped());
      }
    }
  }
}
