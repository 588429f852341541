namespace GsaAPI
{
  /// <summary>
  /// Describes how a curve is formed between two points.
  /// </summary>
  public enum CurveFit
  {
    /// <summary>
    /// Nodes lie upon a Lagrange polynomial curve.
    /// </summary>
    LagrangeInterpolation = 2,
    /// <summary>
    /// Nodes lie upon an arc of a circle.
    /// </summary>
    CircularArc = 1
  }
}
