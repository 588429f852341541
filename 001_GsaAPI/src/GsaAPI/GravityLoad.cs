using Pellenex;

namespace GsaAPI
{ 
  /// <summary>
  /// Gravity load with its load case, factor vector and entity type.
  /// </summary>
  public class GravityLoad : NativeGravityLoadHandle
  {
    public GravityLoad() : base()
    {
    }

    internal unsafe GravityLoad(Pellenex.Data.CGravityLoad* gravityLoad, object owner) : base(gravityLoad, owner)
    {
    }
   
    /// <summary>
    /// The entity type comes from the load's native entity list.
    /// </summary>
    public unsafe EntityType EntityType => NativeModule.ToEntityType(this.Wrapped()->GetEntityList()->GetEntityType());

    public unsafe int Case
    {
      get
      {
        return this.Wrapped()->GetCase();
      }
      set
      {
        this.Wrapped()->SetCase(value);
      }
    }
    public unsafe Vector3 Factor
    {
      get
      {
        // The vector is given this load as owner so it does not free the native factor.
        return new Vector3(this.Wrapped()->GetFactor(), this);
      }
    }
    /// <summary>
    /// Name is copied out of the native NamedEntity on each call.
    /// </summary>
    public unsafe string Name => new string(((ATL.AtlBlock8*)((NamedEntity*)this.Wrapped())->GetName())->GetString());
  }
}
