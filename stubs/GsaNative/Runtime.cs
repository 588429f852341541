// Stand-in for the native runtime and engine pieces that the generated part (Engine.cs) cannot
// infer from the API's calls: the C++ module-load exceptions, the runtime lock, and native members
// whose types the calls do not show. Like Engine.cs, it keeps values and computes nothing.
#pragma warning disable

internal class ModuleLoadException : System.Exception
{
  public ModuleLoadException(string message, System.Exception innerException = null) : base(message, innerException) { }
}

internal class ModuleLoadExceptionHandlerException : ModuleLoadException
{
  public ModuleLoadExceptionHandlerException(string message, System.Exception innerException, System.Exception nestedException) : base(message, innerException) { }
}

internal unsafe partial struct sn
{
  internal struct _Clear_guard { }
}

internal unsafe partial class Module1
{
  private static readonly object s_lock = new object();
  internal static object djr() { return s_lock; }

  // The face loads reach a load's entity list through these: the load's list, the list's entity
  // kind, and that kind as the API names it.
  internal static Pellenex.Data.CEntList* dnp(Pellenex.Data.CLoadBase* load) { return Pellenex.Data.CLoadBase.GetList(load); }
  internal static Pellenex.SelType dmy(Pellenex.Data.CEntList* list) { return Pellenex.CList.GetEntityType(list); }
  internal static GsaAPI.EntityType brr(Pellenex.SelType type) { return bst(type); }
}

internal static unsafe partial class NativeModule
{
  public static GsaAPI.EntityType ToEntityType(Pellenex.SelType type) { return Module1.bst(type); }
}

namespace Pellenex
{
  internal unsafe partial struct CDesignTask
  {
    internal enum Objective { }
  }
}

namespace Pellenex.Data
{
  internal enum LoadPos { }

  // Zero is a property with no type set; the API's Property2D_Type uses the same numbers.
  internal enum PropertyType2d { LOAD = 1 }

  internal unsafe partial struct CLoadBase
  {
    // Each load holds its own entity list.
    public static CEntList* GetList(CLoadBase* load) { return (CEntList*)global::Native.Ptr(load, "List"); }
  }

  internal unsafe partial struct CEntList
  {
    public SelType GetEntityType() { return global::Native.Get<SelType>(global::Native.Addr(ref this), "EntityType"); }
  }

  internal unsafe partial struct CGravityLoad
  {
    public CEntList* GetEntityList() { return (CEntList*)global::Native.Ptr(global::Native.Addr(ref this), "EntityList"); }
  }

  internal unsafe partial struct CSpringProp
  {
    public new int GetType() { return global::Native.Get<int>(global::Native.Addr(ref this), "Type"); }
  }

  internal unsafe partial struct ExportWrapper
  {
    public static Pellenex.Util.CNumFormat* COpView_num_format(COpView* view) { return (Pellenex.Util.CNumFormat*)global::Native.Ptr(view, "COpView_num_format"); }
  }
}
