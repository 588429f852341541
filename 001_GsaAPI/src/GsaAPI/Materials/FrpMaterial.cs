using Pellenex;
using Pellenex.Data.Design;

namespace GsaAPI.Materials
{
  /// <summary>
  /// Wraps a native fibre-reinforced material; the design code strings are held only on the managed
  /// side and never pushed to the native object.
  /// </summary>
  public class FrpMaterial : FrpMaterialNativeWrapper
  {
    internal string _concretedesignCode;
    internal string _steeldesignCode;

    internal unsafe FrpMaterial(CMatFrp* material, object owner) : base(material, owner)
    {
    }

    internal string ConcreteDesignCode
    {
      get { return _concretedesignCode; }
      set { _concretedesignCode = value; }
    }

    internal string SteelDesignCode
    {
      get { return _steeldesignCode; }
      set { _steeldesignCode = value; }
    }

    /// <summary>
    /// Reads the name through the NamedEntity base of the native material and copies it into a new
    /// managed string.
    /// </summary>
    public unsafe string Name => new string(((ATL.AtlBlock8*)((NamedEntity*)this.Wrapped())->GetName())->GetString());
  }
}
