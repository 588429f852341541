namespace vc.cppcli.modopts {
  /// <summary>
  /// Marker type with no state or behaviour beyond a default constructor.
  /// </summary>
  internal class ThisPointer {
    public ThisPointer() {
    }
  }
}
