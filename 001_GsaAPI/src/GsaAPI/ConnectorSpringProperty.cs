using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Represents the properties of a spring connector, both linear and non-linear.
  /// </summary>
  public class ConnectorSpringProperty : SpringProperty
  {
    /// <summary>
    /// Constructor for the <see cref="ConnectorSpringProperty"/> class.
    /// </summary>
    public ConnectorSpringProperty()
    : base(SpringType.SPT_CONNECTOR)
    {
    }

    /// <summary>
    /// Wraps an existing native spring property; the spring type is fixed to connector in both
    /// constructors.
    /// </summary>
    internal unsafe ConnectorSpringProperty(CSpringProp* springProp, object owner)
    : base(springProp, owner, SpringType.SPT_CONNECTOR)
    {
    }
  }
}
