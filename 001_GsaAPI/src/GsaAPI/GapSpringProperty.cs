using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Gap spring exposing one stiffness, stored in the X direction slot of the native spring
  /// property.
  /// </summary>
  public class GapSpringProperty : SpringProperty
  {
    public GapSpringProperty()
      : base(SpringType.GAP)
    {
    }

    internal unsafe GapSpringProperty(CSpringProp* springProp, object owner)
      : base(springProp, owner, SpringType.GAP)
    {
    }

    /// <summary>
    /// Stiffness in tension/compression along X axis
    /// </summary>
    public unsafe double Stiffness
    {
      // Only the X slot is used, so any value set on other directions is not visible here.
      get => Wrapped()->GetValue(Pellenex.Direction.X);
      set => Wrapped()->SetValue(Pellenex.Direction.X, value);
    }
  }
}
