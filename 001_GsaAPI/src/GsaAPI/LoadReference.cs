namespace GsaAPI
{
/// <summary>
  /// Load reference for 1D elements.
  /// </summary>
  public enum LoadReference
    {
      /// <summary>
        /// Shear centre.
        /// </summary>
      ShearCentre,
      
      /// <summary>
        /// Top flange.
        /// </summary>
      TopFlange,
      
      /// <summary>
        /// Bottom flange.
        /// </summary>
      BottomFlange
    }
}
