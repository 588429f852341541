using Pellenex;
using Pellenex.Data.Design;

namespace GsaAPI.Materials
{
  /// <summary>
  /// Wraps a native glass material; the design code strings are managed-only fields.
  /// </summary>
  public class GlassMaterial : NativeGlassMaterialBase
  {
    #region Internal fields
    internal string _concretedesignCode;
    internal string _steeldesignCode;

    internal unsafe GlassMaterial(CMatGlass* material, object owner) : base(material, owner)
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
    #endregion
    /// <summary>
    /// Name is copied out of the native NamedEntity on each call.
    /// </summary>
    public unsafe string Name => new string(((ATL.AtlBlock8*)((NamedEntity*)this.Wrapped())->GetName())->GetString());
  }
}
