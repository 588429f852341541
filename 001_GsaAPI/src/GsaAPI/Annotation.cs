using System;

namespace GsaAPI
{
  /// <summary>
  /// Managed view of a native annotation.
  /// </summary>
  public class Annotation : NativeAnnotationHandle
  {
    #region Internal functionality

    internal unsafe Annotation(Pellenex.Annotation* _annotation, object owner) : base(_annotation, owner)
    {
    }

    #endregion
    public unsafe ValueType Colour
    {
      get
      {
        // The colour is read from the start of the native annotation as a COLORREF.
        return Convert.COLORREFtoColour((uint*)Wrapped());
      }
    }
  }
}
