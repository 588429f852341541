namespace GsaAPI
{
  /// <summary>
  /// Global results for one mode, with its frequency, masses and totals.
  /// </summary>
  public class GlobalResult
  {
    public int Mode;

    public double Frequency;

    public GsaAPI.Vector3 EffectiveMass;

    public GsaAPI.Vector3 EffectiveInertia;

    public double ModalMass;

    public double ModalStiffness;

    public double ModalGeometricStiffness;

    public double LoadFactor;

    public Double6 TotalLoad;

    public GsaAPI.Double6 TotalReaction;
  }
}
