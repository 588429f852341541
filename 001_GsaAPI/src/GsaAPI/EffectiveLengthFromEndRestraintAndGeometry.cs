namespace GsaAPI
{
  public partial class EffectiveLengthFromEndRestraintAndGeometry : EffectiveLength
  {
    /// <summary>
    /// Top and/or bottom flange rotational and lateral restraints at member end 1
    /// </summary>
    public unsafe MemberEndRestraint End1
    {
      get
      {
        // Each get wraps a fresh native restraint owned by this member; the wrapper never frees
        // it, and its cached fields are a snapshot.
        return new MemberEndRestraint(Module1.dts(this.Wrapped(), 0), this);
      }
      set
      {
        Pellenex.Data.CMember* _wrapped = this.Wrapped();
        Pellenex.Data.CRestraint* _ptr = value.Wrapped();
        // Passes the value's native pointer for end index 0; a null value throws before the native
        // call.
        Module1.dtr(_wrapped, 0, _ptr);
        System.GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Top and/or bottom flange rotational and lateral restraints at member end 2
    /// </summary>
    public unsafe MemberEndRestraint End2
    {
      get
      {
        return new MemberEndRestraint(Module1.dts(this.Wrapped(), 1), this);
      }
      set
      {
        Pellenex.Data.CMember* _wrapped = this.Wrapped();
        Pellenex.Data.CRestraint* _ptr = value.Wrapped();
        // End index 1 selects member end 2.
        Module1.dtr(_wrapped, 1, _ptr);
        System.GC.KeepAlive(this);
      }
    }
  }
}
