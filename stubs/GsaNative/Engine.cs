// Stand-in for the native analysis engine that the GsaAPI object model wraps (the native types,
// NativeMethods and the engine calls named in the API's files). It is not the engine: each member
// keeps what is set on a native object in the value store of Native.cs and gives it back when read;
// it computes no analysis. Written from the calls that the API makes.
#pragma warning disable
namespace Pellenex { }
namespace Pellenex.Data { }
namespace Pellenex.Data.Design { }
namespace Pellenex.Util { }
namespace Pellenex.GwDat { }
namespace Pellenex.GsaAnalysisManager { }
namespace Pellenex.Results { }
namespace Pellenex.Geometry { }
namespace msclr.interop.details { }
namespace Eigen { }
namespace Eigen.@internal { }
namespace ATL { }
namespace Pellenex.Data.section { }
namespace Pellenex.Analysis { }
namespace Code.Wrapper { }
namespace Core.Wrapper { }
namespace Geometry.Wrapper { }
internal enum __scrt_native_startup_state { __scrt_native_not_initialized }
internal unsafe partial struct aaa {
}
internal unsafe partial struct aac {
}
internal unsafe partial struct aad {
}
internal unsafe partial struct aaf {
}
internal unsafe partial struct aah {
}
internal unsafe partial struct aaj {
}
internal unsafe partial struct aal {
}
internal unsafe partial struct aan {
}
internal unsafe partial struct aaq {
}
internal unsafe partial struct aas {
}
internal unsafe partial struct aaz {
}
internal unsafe partial struct abv {
}
internal unsafe partial struct abw {
}
internal unsafe partial struct abx {
}
internal unsafe partial struct aca {
}
internal unsafe partial struct acb {
}
internal unsafe partial struct acc {
}
internal unsafe partial struct acd {
}
internal unsafe partial struct ace {
}
internal unsafe partial struct acf {
}
internal unsafe partial struct acg {
}
internal unsafe partial struct ach {
}
internal unsafe partial struct aci {
}
internal unsafe partial struct ack {
}
internal unsafe partial struct acl {
}
internal unsafe partial struct acm {
}
internal unsafe partial struct acp {
}
internal unsafe partial struct acq {
}
internal unsafe partial struct acu {
}
internal unsafe partial struct acv {
}
internal unsafe partial struct acw {
}
internal unsafe partial struct acx {
}
internal unsafe partial struct acy {
}
internal unsafe partial struct acz {
}
internal unsafe partial struct ada {
}
internal unsafe partial struct adb {
}
internal unsafe partial struct adc {
}
internal unsafe partial struct ade {
}
internal unsafe partial struct adf {
}
internal unsafe partial struct adg {
}
internal unsafe partial struct adh {
}
internal unsafe partial struct ahf {
}
internal unsafe partial struct ahg {
}
internal unsafe partial struct ahh {
}
internal unsafe partial struct ail {
}
internal unsafe partial struct ajq {
}
namespace ATL {
internal unsafe partial struct AtlBlock8 {
  public sbyte* GetString() { return global::Native.Str(global::Native.Addr(ref this), "String"); }
}
}
internal unsafe partial struct Block48Slot01 {
}
internal unsafe partial struct Block48Slot02 {
}
internal unsafe partial struct Block48Slot03 {
}
internal unsafe partial struct Block48Slot04 {
}
internal unsafe partial struct Block48Slot05 {
}
internal unsafe partial struct Block48Slot06 {
}
internal unsafe partial struct Block48Slot07 {
}
internal unsafe partial struct Block48Slot08 {
}
internal unsafe partial struct Block48Slot09 {
}
internal unsafe partial struct ch {
}
internal unsafe partial struct ci {
}
internal unsafe partial struct cj {
}
internal unsafe partial struct cl {
}
namespace Code.Wrapper {
internal static unsafe partial class WrapDesignTaskSteel {
  public static int getOptCases(global::Pellenex.CDesignTask* a0) { return global::Native.Get<int>((void*)a0, "OptCases"); }
  public static double* getUtilTarget(global::Pellenex.CDesignTask* a0) { return (double*)global::Native.Ptr((void*)a0, "UtilTarget"); }
  public static double* getUtilTargetLower(global::Pellenex.CDesignTask* a0) { return (double*)global::Native.Ptr((void*)a0, "UtilTargetLower"); }
  public static global::Pellenex.CDesignTask.Objective opt_primary(global::Pellenex.CDesignTask* a0) { return global::Native.Get<global::Pellenex.CDesignTask.Objective>((void*)a0, "opt_primary"); }
  public static void opt_setPrimary_(global::Pellenex.CDesignTask* a0, global::Pellenex.CDesignTask.Objective a1) { global::Native.Set((void*)a0, "opt_primary", a1); }
  public static global::Pellenex.CDesignTask.Objective opt_secondary(global::Pellenex.CDesignTask* a0) { return global::Native.Get<global::Pellenex.CDesignTask.Objective>((void*)a0, "opt_secondary"); }
  public static void opt_setSecondary_(global::Pellenex.CDesignTask* a0, global::Pellenex.CDesignTask.Objective a1) { global::Native.Set((void*)a0, "opt_secondary", a1); }
  public static bool optGroup(global::Pellenex.CDesignTask* a0) { return global::Native.Get<bool>((void*)a0, "optGroup"); }
  public static void setOptGroup(global::Pellenex.CDesignTask* a0, bool a1) { global::Native.Set((void*)a0, "optGroup", a1); }
}
}
internal static unsafe partial class ContainerHelper {
  public static global::System.Collections.ObjectModel.ReadOnlyCollection<global::GsaAPI.Line> ToReadOnlyCollectionOfManagedType(global::StandardLibrary.NativeLineCollection* a0, global::GsaAPI.GraphicDrawResult a1) { return global::Native.Get<global::System.Collections.ObjectModel.ReadOnlyCollection<global::GsaAPI.Line>>((void*)a0, "ToReadOnlyCollectionOfManagedType", a1); }
  public static global::System.Collections.ObjectModel.ReadOnlyCollection<int> evb(int a0) { return global::Native.Get<global::System.Collections.ObjectModel.ReadOnlyCollection<int>>(null, "evb", a0); }
  public static global::System.Collections.ObjectModel.ReadOnlyCollection<int> ConvertCArray(int a0) { return global::Native.Get<global::System.Collections.ObjectModel.ReadOnlyCollection<int>>(null, "ConvertCArray", a0); }
}
namespace Core.Wrapper {
internal static unsafe partial class Wrap3dCore {
  public static sbyte* toCString(int a0) { return global::Native.Str(null, "toCString", a0); }
}
}
internal unsafe partial struct e {
internal unsafe partial struct __clr_placement_new_t {
}
}
namespace Eigen.@internal {
internal unsafe partial struct cr {
}
}
namespace Eigen.@internal {
internal unsafe partial struct InternalBlock8 {
}
}
internal static unsafe partial class Function {
  public static void Fsdelete(void* a0, ulong a1) { }
  public static global::ATL.AtlBlock8* Fsget_NamedEntity_Name(global::Pellenex.NamedEntity* a0) { return (global::ATL.AtlBlock8*)global::Native.Ptr((void*)a0, "Fsget_NamedEntity_Name"); }
  public static sbyte* Fsget_String_Buffer(global::ATL.AtlBlock8* a0) { return global::Native.Str((void*)a0, "Fsget_String_Buffer"); }
  public static void Fsdestroy_Prop2D(global::Pellenex.Data.CProp2D* a0) { }
  public static void Fsset_NamedEntity_Colour(global::Pellenex.NamedEntity* a0, uint a1) { global::Native.Set((void*)a0, "Colour", a1); }
  public static global::Pellenex.Data.PropertyType2d Fsget_Prop2D_Type(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<global::Pellenex.Data.PropertyType2d>((void*)a0, "Fsget_Prop2D_Type"); }
  public static void Fsset_Prop2D_AxisProperty(global::Pellenex.Data.CProp2D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_AxisProperty", a1); }
  public static void Fsset_Prop2D_Type(global::Pellenex.Data.CProp2D* a0, global::Pellenex.Data.PropertyType2d a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_Type", a1); }
  public static void Fsdestroy_Prop3D(global::Pellenex.Data.CProp3D* a0) { }
  public static double Fsget_Prop2D_InPlaneStiffnessMod(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<double>((void*)a0, "Fsget_Prop2D_InPlaneStiffnessMod"); }
  public static int* Fsget_Prop2D_AxisProperty(global::Pellenex.Data.CProp2D* a0) { return (int*)global::Native.Ptr((void*)a0, "Fsget_Prop2D_AxisProperty"); }
  public static void Fsset_Prop2D_InPlaneStiffnessMod(global::Pellenex.Data.CProp2D* a0, double a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_InPlaneStiffnessMod", a1); }
  public static global::Pellenex.MatType Fsget_Prop2D_MatType(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<global::Pellenex.MatType>((void*)a0, "Fsget_Prop2D_MatType"); }
  public static double Fsget_Prop2D_BendingStiffnessMod(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<double>((void*)a0, "Fsget_Prop2D_BendingStiffnessMod"); }
  public static int Fsget_Prop3D_AxisProperty(global::Pellenex.Data.CProp3D* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Prop3D_AxisProperty"); }
  public static void Fsset_Prop2D_MatType(global::Pellenex.Data.CProp2D* a0, global::Pellenex.MatType a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_MatType", a1); }
  public static void Fsset_Prop3D_AxisProperty(global::Pellenex.Data.CProp3D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop3D_AxisProperty", a1); }
  public static int* Fsget_Prop2D_MatGradeProp(global::Pellenex.Data.CProp2D* a0) { return (int*)global::Native.Ptr((void*)a0, "Fsget_Prop2D_MatGradeProp"); }
  public static global::Pellenex.MatType Fsget_Prop3D_MatType(global::Pellenex.Data.CProp3D* a0) { return global::Native.Get<global::Pellenex.MatType>((void*)a0, "Fsget_Prop3D_MatType"); }
  public static void Fsset_Prop2D_MatGradeProp(global::Pellenex.Data.CProp2D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_MatGradeProp", a1); }
  public static void Fsset_Prop3D_MatType(global::Pellenex.Data.CProp3D* a0, global::Pellenex.MatType a1) { global::Native.Set((void*)a0, "Fsget_Prop3D_MatType", a1); }
  public static int* Fsget_Prop2D_MatAnalProp(global::Pellenex.Data.CProp2D* a0) { return (int*)global::Native.Ptr((void*)a0, "Fsget_Prop2D_MatAnalProp"); }
  public static int* Fsget_Prop3D_MatGradeProp(global::Pellenex.Data.CProp3D* a0) { return (int*)global::Native.Ptr((void*)a0, "Fsget_Prop3D_MatGradeProp"); }
  public static void Fsset_Prop2D_BendingStiffnessMod(global::Pellenex.Data.CProp2D* a0, double a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_BendingStiffnessMod", a1); }
  public static void Fsset_Prop2D_MatAnalProp(global::Pellenex.Data.CProp2D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_MatAnalProp", a1); }
  public static void Fsset_Prop3D_MatGradeProp(global::Pellenex.Data.CProp3D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop3D_MatGradeProp", a1); }
  public static int Fsget_Prop3D_MatAnalProp(global::Pellenex.Data.CProp3D* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Prop3D_MatAnalProp"); }
  public static void Fsset_Prop3D_MatAnalProp(global::Pellenex.Data.CProp3D* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Prop3D_MatAnalProp", a1); }
  public static double Fsget_Prop2D_ShearStiffnessMod(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<double>((void*)a0, "Fsget_Prop2D_ShearStiffnessMod"); }
  public static global::Pellenex.Prop3dType Fsget_Prop3D_Type(global::Pellenex.Data.CProp3D* a0) { return global::Native.Get<global::Pellenex.Prop3dType>((void*)a0, "Fsget_Prop3D_Type"); }
  public static uint Fsget_Prop2D_Colour(global::Pellenex.NamedEntity* a0) { return global::Native.Get<uint>((void*)a0, "Colour"); }
  public static global::Pellenex.Data.CProp3dMod* Fsget_Prop3D_PropModPtr(global::Pellenex.Data.CProp3D* a0) { return (global::Pellenex.Data.CProp3dMod*)global::Native.Ptr((void*)a0, "Fsget_Prop3D_PropModPtr"); }
  public static void Fsset_Prop2D_ShearStiffnessMod(global::Pellenex.Data.CProp2D* a0, double a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_ShearStiffnessMod", a1); }
  public static void Fsdestroy_MatRebar(global::Pellenex.Data.Design.CMatRebar* a0) { }
  public static double Fsget_Prop2D_VolumeMod(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<double>((void*)a0, "Fsget_Prop2D_VolumeMod"); }
  public static global::Pellenex.Data.CSecGeom* Fsget_Section_Offset(global::Pellenex.Data.CSection* a0, int a1) { return (global::Pellenex.Data.CSecGeom*)global::Native.Ptr((void*)a0, "Fsget_Section_Offset", a1); }
  public static double Fsget_SecGeom_Property(global::Pellenex.Data.CSecGeom* a0, double a1, global::Pellenex.Data.section.Property a2) { return global::Native.Get<double>((void*)a0, "Fsget_SecGeom_Property", a1, a2); }
  public static global::Pellenex.MatType Fsget_Section_MatType(global::Pellenex.Data.CSection* a0, int a1) { return global::Native.Get<global::Pellenex.MatType>((void*)a0, "Fsget_Section_MatType", a1); }
  public static void Fsset_Section_MatType(global::Pellenex.Data.CSection* a0, global::Pellenex.MatType a1, int a2) { global::Native.Set((void*)a0, "Fsget_Section_MatType", a1, a2); }
  public static void Fsset_Prop2D_VolumeMod(global::Pellenex.Data.CProp2D* a0, double a1) { global::Native.Set((void*)a0, "Fsget_Prop2D_VolumeMod", a1); }
  public static int Fsget_Section_MatGradeProp(global::Pellenex.Data.CSection* a0, int a1) { return global::Native.Get<int>(Fsget_Section_Offset(a0, a1), "Fsget_Section_MatGradeProp"); }
  public static int Fsget_Section_MatAnalProp(global::Pellenex.Data.CSection* a0, int a1) { return global::Native.Get<int>(Fsget_Section_Offset(a0, a1), "Fsget_Section_MatAnalProp"); }
  public static int Fsget_Section_Pool(global::Pellenex.Data.CSection* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Section_Pool"); }
  public static void Fsset_Section_Pool(global::Pellenex.Data.CSection* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Section_Pool", a1); }
  public static void Fsset_Section_MatGradeProp(global::Pellenex.Data.CSecGeom* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Section_MatGradeProp", a1); }
  public static void Fsset_Section_MatAnalProp(global::Pellenex.Data.CSecGeom* a0, int a1) { global::Native.Set((void*)a0, "Fsget_Section_MatAnalProp", a1); }
  public static int Fsget_Prop2D_SupportType(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Prop2D_SupportType"); }
  public static int Fsget_Prop2D_RefPoint(global::Pellenex.Data.CProp2D* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Prop2D_RefPoint"); }
  public static double Fsget_CSecRefPoint_OffsetZ(int a0) { return global::Native.Get<double>(null, "Fsget_CSecRefPoint_OffsetZ", a0); }
  public static int Fsget_Section_RefPoint(global::Pellenex.Data.CSection* a0) { return global::Native.Get<int>((void*)a0, "Fsget_Section_RefPoint"); }
  public static global::Pellenex.RefPt Fsget_CSecRefPoint_RefPt(int a0) { return global::Native.Get<global::Pellenex.RefPt>(null, "Fsget_CSecRefPoint_RefPt", a0); }
  public static double Fsget_CSecRefPoint_OffsetY(int a0) { return global::Native.Get<double>(null, "Fsget_CSecRefPoint_OffsetY", a0); }
}
internal unsafe partial struct g {
internal unsafe partial struct __clr_placement_new_t {
}
}
namespace Geometry {
internal static unsafe partial class Utilities {
}
}
namespace Geometry.Wrapper {
internal static unsafe partial class WrapModifier {
  public static int getOpt(global::Pellenex.Data.CSecMod* a0) { return global::Native.Get<int>((void*)a0, "Opt"); }
  public static double getValue(global::Pellenex.Data.CSecMod* a0) { return global::Native.Get<double>((void*)a0, "Value"); }
}
}
namespace Geometry.Wrapper {
internal static unsafe partial class WrapSecAnalysis {
  public static bool getNodeOptionCentroid(global::Pellenex.Data.CSecAnalysis* a0) { return global::Native.Get<bool>((void*)a0, "NodeOptionCentroid"); }
  public static void setNodeOptionCentroid(global::Pellenex.Data.CSecAnalysis* a0, bool a1) { global::Native.Set((void*)a0, "NodeOptionCentroid", a1); }
  public static global::Pellenex.Data.CSecMod* getModifier(global::Pellenex.Data.CSecAnalysis* a0, global::Pellenex.Data.section.Property a1) { return (global::Pellenex.Data.CSecMod*)global::Native.Ptr((void*)a0, "Modifier", a1); }
  public static bool getPrincipalAxes(global::Pellenex.Data.CSecAnalysis* a0) { return global::Native.Get<bool>((void*)a0, "PrincipalAxes"); }
  public static void setPrincipalAxes(global::Pellenex.Data.CSecAnalysis* a0, bool a1) { global::Native.Set((void*)a0, "PrincipalAxes", a1); }
  public static double getMass(global::Pellenex.Data.CSecAnalysis* a0) { return global::Native.Get<double>((void*)a0, "Mass"); }
  public static void setMass(global::Pellenex.Data.CSecAnalysis* a0, double a1) { global::Native.Set((void*)a0, "Mass", a1); }
  public static global::Pellenex.ModStress getStressCalc(global::Pellenex.Data.CSecAnalysis* a0) { return global::Native.Get<global::Pellenex.ModStress>((void*)a0, "StressCalc"); }
  public static void setStressCalc(global::Pellenex.Data.CSecAnalysis* a0, global::Pellenex.ModStress a1) { global::Native.Set((void*)a0, "StressCalc", a1); }
}
}
namespace Geometry.Wrapper {
internal static unsafe partial class WrapSpringProp {
  public static double getStiffness(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1) { return global::Native.Get<double>((void*)a0, "Stiffness", a1); }
  public static void setStiffness(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1, double a2) { global::Native.Set((void*)a0, "Stiffness", a2, a1); }
}
}
namespace GsaAPI {
public unsafe partial struct BaseEntity {
  public uint GetAttribute(int a0, uint a1) { return global::Native.Get<uint>(global::Native.Addr(ref this), "Attribute", a0, a1); }
}
}
namespace GsaAPI {
public unsafe partial struct HINSTANCE__ {
}
}
internal unsafe partial struct ju {
}
internal unsafe partial struct kl {
}
internal unsafe partial struct LanguageSupport {
}
internal unsafe partial class Module1 {
  public static void egq(global::Pellenex.Data.CSecRefPoint* a0) { }
  public static void dsr(global::Pellenex.CDesignTask* a0) { }
  public static void bsw(global::StandardLibrary.NativeCppValue* a0, global::StandardLibrary.NativeCppValue* a1) { }
  public static void bsx(global::StandardLibrary.NativeCppValue* a0) { }
  public static void bsd(global::StandardLibrary.NativeCopyHolder* a0, global::StandardLibrary.NativeCopyHolder* a1) { }
  public static void bse(global::StandardLibrary.NativeCopyHolder* a0) { }
  internal static void bud(ulong a0) { }
  internal static void bue(ulong a0) { }
  internal static void buf(ulong a0) { }
  public static void bsu(global::std.NativeTreeNode* a0, global::std.NativeTreeNode* a1) { }
  public static void bsv(global::std.NativeTreeNode* a0) { }
  internal static void dga(ulong a0) { }
  public static void bsq(global::std.NativeListLink* a0, global::std.NativeListLink* a1) { }
  public static void bsr(global::std.NativeListLink* a0) { }
  public static void bso(global::std.NativeHandle* a0, global::std.NativeHandle* a1) { }
  public static void bsp(global::std.NativeHandle* a0) { }
  public static void buv(global::std.NativeOwnedPointer* a0, global::std.NativeOwnedPointer* a1) { }
  public static void buw(global::std.NativeOwnedPointer* a0) { }
  /// <summary>
  /// The C library wmemcmp compares the first count wide characters and returns a negative, zero or
  /// positive result; here no characters are read, and the two addresses and the count go to
  /// Native.Get instead.
  /// </summary>
  internal static int wmemcmp(char* a0, char* a1, ulong a2) { return global::Native.Get<int>(null, "wmemcmp", (long)a0, (long)a1, a2); }
  internal static void dkr(long a0) { }
  public static bool ebv(global::Pellenex.Data.CMember* a0) { return eef(a0); }
  public static void ebt(global::Pellenex.Data.CMember* a0, bool a1) { eed(a0, a1); }
  public static void delete(global::Pellenex.CDesignTask* a0, ulong a1) { }
  public static void dsy(global::Pellenex.Data.CMember* a0) { }
  public static void delete(global::Pellenex.Data.CMember* a0, ulong a1) { }
  public static double dtf(global::Pellenex.Data.CMember* a0) { return global::Native.Get<double>((void*)a0, "dtf"); }
  public static void dte(global::Pellenex.Data.CMember* a0, double a1) { global::Native.Set((void*)a0, "dtf", a1); }
  public static double dtd(global::Pellenex.Data.CMember* a0) { return global::Native.Get<double>((void*)a0, "dtd"); }
  public static void dtc(global::Pellenex.Data.CMember* a0, double a1) { global::Native.Set((void*)a0, "dtd", a1); }
  public static double dtb(global::Pellenex.Data.CMember* a0) { return global::Native.Get<double>((void*)a0, "dtb"); }
  public static void delete(void* a0, ulong a1) { }
  public static void dta(global::Pellenex.Data.CMember* a0, double a1) { global::Native.Set((void*)a0, "dtb", a1); }
  internal static uint __scrt_native_dllmain_reason;
  internal static bool dij() { return global::Native.Get<bool>(null, "dij"); }
  internal static bool bei;
  internal static bool dik() { return global::Native.Get<bool>(null, "dik"); }
  internal static bool beo;
  internal static bool beg;
  internal static int bek;
  internal static int beb;
  internal static bool bem;
  internal static void din() { }
  internal static void _app_exit_callback() { }
  internal static void _exit_callback() { }
  internal static bool bel;
  /// <summary>
  /// The C runtime _cexit runs the registered exit routines and flushes streams without ending the
  /// process; this stub does nothing.
  /// </summary>
  internal static void _cexit() { }
  internal static int bej;
  internal static void dje() { }
  public static int dnn(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<int>((void*)a0, "dnn"); }
  internal static void* bfc;
  public static void dnm(global::Pellenex.Data.CLoadBase* a0, int a1) { global::Native.Set((void*)a0, "dnn", a1); }
  internal static void djq(object a0) { }
  public static global::Pellenex.Data.CFaceLoadBase.Load2D dyr(global::Pellenex.Data.CFaceLoadBase* a0) { return global::Native.Get<global::Pellenex.Data.CFaceLoadBase.Load2D>((void*)a0, "dyr"); }
  public static void dyq(global::Pellenex.Data.CFaceLoadBase* a0, global::Pellenex.Data.CFaceLoadBase.Load2D a1) { global::Native.Set((void*)a0, "dyr", a1); }
  internal static int bfd;
  public static int dyp(global::Pellenex.Data.CFaceLoadBase* a0) { return global::Native.Get<int>((void*)a0, "dyp"); }
  internal static void djs() { }
  public static void dyo(global::Pellenex.Data.CFaceLoadBase* a0, int a1) { global::Native.Set((void*)a0, "dyp", a1); }
  public static bool dyn(global::Pellenex.Data.CFaceLoadBase* a0) { return global::Native.Get<bool>((void*)a0, "dyn"); }
  public static void dym(global::Pellenex.Data.CFaceLoadBase* a0, bool a1) { global::Native.Set((void*)a0, "dyn", a1); }
  internal static delegate*<void>* bfa;
  /// <summary>
  /// The Windows EncodePointer returns the pointer encoded with a per-process value, which
  /// DecodePointer undoes; this stub instead returns what Native.Ptr gives for the argument.
  /// </summary>
  internal static delegate*<void>* EncodePointer(void* a0) { return (delegate*<void>*)global::Native.Ptr((void*)a0, "EncodePointer"); }
  internal static ulong bfb;
  public static global::Pellenex.Direction dyl(global::Pellenex.Data.CFaceLoadBase* a0) { return global::Native.Get<global::Pellenex.Direction>((void*)a0, "dyl"); }
  internal static delegate*<void>* __onexitbegin_app_domain;
  internal static int __exit_list_size_app_domain;
  public static void dyk(global::Pellenex.Data.CFaceLoadBase* a0, global::Pellenex.Direction a1) { global::Native.Set((void*)a0, "dyl", a1); }
  public static double dzh(global::Pellenex.Data.CSpringProp* a0) { return global::Native.Get<double>((void*)a0, "dzh"); }
  public static void dzi(global::Pellenex.Data.CSpringProp* a0, double a1) { global::Native.Set((void*)a0, "dzh", a1); }
  public static void dvh(global::Pellenex.Data.CMember* a0) { }
  public static int eew(global::Pellenex.Data.CMember* a0) { return global::Native.Get<int>((void*)a0, "eew"); }
  public static void eev(global::Pellenex.Data.CMember* a0, int a1) { global::Native.Set((void*)a0, "eew", a1); }
  public static int eeu(global::Pellenex.Data.CMember* a0) { return global::Native.Get<int>((void*)a0, "eeu"); }
  public static void eet(global::Pellenex.Data.CMember* a0, int a1) { global::Native.Set((void*)a0, "eeu", a1); }
  public static global::Pellenex.MembType ees(global::Pellenex.Data.CMember* a0) { return global::Native.Get<global::Pellenex.MembType>((void*)a0, "ees"); }
  public static void eer(global::Pellenex.Data.CMember* a0, global::Pellenex.MembType a1) { global::Native.Set((void*)a0, "ees", a1); }
  public static int eek(global::Pellenex.Data.CMember* a0) { return global::Native.Get<int>((void*)a0, "eek"); }
  public static void eej(global::Pellenex.Data.CMember* a0, int a1) { global::Native.Set((void*)a0, "eek", a1); }
  public static double eei(global::Pellenex.Data.CMember* a0) { return global::Native.Get<double>((void*)a0, "eei"); }
  public static void eeh(global::Pellenex.Data.CMember* a0, double a1) { global::Native.Set((void*)a0, "eei", a1); }
  public static bool eef(global::Pellenex.Data.CMember* a0) { return global::Native.Get<bool>((void*)a0, "eef"); }
  public static void eed(global::Pellenex.Data.CMember* a0, bool a1) { global::Native.Set((void*)a0, "eef", a1); }
  public static int* eec(global::Pellenex.Data.CMember* a0) { return (int*)global::Native.Ptr((void*)a0, "eec"); }
  public static void eeb(global::Pellenex.Data.CMember* a0, global::Pellenex.ElementType a1) { global::Native.Set((void*)a0, "eec", a1); }
  public static void eea(global::Pellenex.Data.CMember* a0, global::Pellenex.Member.AnalysisOrder a1) { global::Native.Set((void*)a0, "eea", a1); }
  public static double edz(global::Pellenex.Data.CMember* a0) { return global::Native.Get<double>((void*)a0, "edz"); }
  public static void edy(global::Pellenex.Data.CMember* a0, double a1) { global::Native.Set((void*)a0, "edz", a1); }
  public static global::Pellenex.MeshMode2d edx(global::Pellenex.Data.CMember* a0) { return global::Native.Get<global::Pellenex.MeshMode2d>((void*)a0, "edx"); }
  public static void edw(global::Pellenex.Data.CMember* a0, global::Pellenex.MeshMode2d a1) { global::Native.Set((void*)a0, "edx", a1); }
  public static bool edv(global::Pellenex.Data.CMember* a0) { return global::Native.Get<bool>((void*)a0, "edv"); }
  public static void edu(global::Pellenex.Data.CMember* a0, bool a1) { global::Native.Set((void*)a0, "edv", a1); }
  public static bool edt(global::Pellenex.Data.CMember* a0) { return global::Native.Get<bool>((void*)a0, "edt"); }
  public static void eds(global::Pellenex.Data.CMember* a0, bool a1) { global::Native.Set((void*)a0, "edt", a1); }
  public static double dvo(global::Pellenex.Data.CMember* a0) { return dtf(a0); }
  public static void dvn(global::Pellenex.Data.CMember* a0, double a1) { dte(a0, a1); }
  public static double dvm(global::Pellenex.Data.CMember* a0) { return dtd(a0); }
  public static void dvl(global::Pellenex.Data.CMember* a0, double a1) { dtc(a0, a1); }
  public static double dvk(global::Pellenex.Data.CMember* a0) { return dtb(a0); }
  public static void dvj(global::Pellenex.Data.CMember* a0, double a1) { dta(a0, a1); }
  internal static void bhd(global::Block48Slot01* a0, ulong a1) { }
  internal static void bhd(global::wk* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot02* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot06* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot03* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot05* a0, ulong a1) { }
  internal static void bhd(global::aaz* a0, ulong a1) { }
  internal static void bhd(global::abv* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot04* a0, ulong a1) { }
  internal static void bhd(global::wq* a0, ulong a1) { }
  internal static void bhd(global::abw* a0, ulong a1) { }
  internal static void bhd(global::abx* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot08* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot09* a0, ulong a1) { }
  internal static void bhd(global::aca* a0, ulong a1) { }
  internal static void bhd(global::acb* a0, ulong a1) { }
  internal static void bhd(global::acc* a0, ulong a1) { }
  internal static void bhd(global::acd* a0, ulong a1) { }
  internal static void bhd(global::ace* a0, ulong a1) { }
  internal static void bhd(global::acf* a0, ulong a1) { }
  internal static void bhd(global::wu* a0, ulong a1) { }
  internal static void bhd(global::acg* a0, ulong a1) { }
  internal static void bhd(global::ach* a0, ulong a1) { }
  internal static void bhd(global::ww* a0, ulong a1) { }
  internal static void bhd(global::aci* a0, ulong a1) { }
  internal static void bhd(global::Block48Slot07* a0, ulong a1) { }
  internal static void bhd(global::ack* a0, ulong a1) { }
  internal static void bhd(global::acl* a0, ulong a1) { }
  internal static void bhd(global::acm* a0, ulong a1) { }
  internal static void bhd(global::ju* a0, ulong a1) { }
  internal static long cva(global::xg* a0) { return global::Native.Get<long>((void*)a0, "cva"); }
  internal static long cvb(global::xi* a0) { return global::Native.Get<long>((void*)a0, "cvb"); }
  internal static long cvd(global::xm* a0) { return global::Native.Get<long>((void*)a0, "cvd"); }
  internal static long cve(global::xo* a0) { return global::Native.Get<long>((void*)a0, "cve"); }
  internal static long cvf(global::xq* a0) { return global::Native.Get<long>((void*)a0, "cvf"); }
  internal static long cvg(global::xs* a0) { return global::Native.Get<long>((void*)a0, "cvg"); }
  internal static long cvh(global::xu* a0) { return global::Native.Get<long>((void*)a0, "cvh"); }
  internal static long cvi(global::xw* a0) { return global::Native.Get<long>((void*)a0, "cvi"); }
  internal static long cvj(global::ya* a0) { return global::Native.Get<long>((void*)a0, "cvj"); }
  internal static long cvk(global::yc* a0) { return global::Native.Get<long>((void*)a0, "cvk"); }
  internal static long cvl(global::ye* a0) { return global::Native.Get<long>((void*)a0, "cvl"); }
  internal static long cvm(global::yg* a0) { return global::Native.Get<long>((void*)a0, "cvm"); }
  internal static long cvn(global::yi* a0) { return global::Native.Get<long>((void*)a0, "cvn"); }
  internal static long cvo(global::aaq* a0) { return global::Native.Get<long>((void*)a0, "cvo"); }
  internal static global::cj* dhd(global::cl* a0, long a1, global::ch* a2) { return (global::cj*)global::Native.Ptr((void*)a0, "dhd", a1, (long)a2); }
  internal static void dhi(global::kl* a0) { }
  internal static global::__scrt_native_startup_state __scrt_current_native_startup_state;
  internal static global::Progress ben;
  internal static global::Progress bed;
  internal static global::Progress bep;
  internal static global::Progress bef;
  public static void ebu(global::Pellenex.Data.COffset* a0, int a1, bool a2) { global::Native.Set((void*)a0, "eaw", a2, a1); }
  internal static void djb(global::LanguageSupport* a0) { }
  internal static delegate*<void>* bfe;
  internal static delegate*<void>* __onexitend_app_domain;
  public static bool dtp(global::Pellenex.Data.CRestraint* a0, int a1, bool a2) { return (global::Native.Get<int>((void*)a0, "Flags") & a1) != 0; }
  public static global::Pellenex.Data.CRestraint* dts(global::Pellenex.Data.CMember* a0, int a1) { return (global::Pellenex.Data.CRestraint*)global::Native.Ptr((void*)a0, "dts", a1); }
  public static void dtr(global::Pellenex.Data.CMember* a0, int a1, global::Pellenex.Data.CRestraint* a2) { global::Native.Set((void*)a0, "dts", a2, a1); }
  public static void dwk(global::Pellenex.Data.CFaceThermalLoad* a0) { }
  public static global::ATL.AtlBlock8* dki(global::Pellenex.NamedEntity* a0) { return (global::ATL.AtlBlock8*)global::Native.Ptr((void*)a0, "dki"); }
  public static sbyte* dkl(global::ATL.AtlBlock8* a0) { return global::Native.Str((void*)a0, "dkl"); }
  public static void dqw(global::Pellenex.NamedEntity* a0, uint a1) { global::Native.Set((void*)a0, "Colour", a1); }
  public static int duv(global::Pellenex.Data.CElement* a0) { return global::Native.Get<int>((void*)a0, "duv"); }
  public static void duu(global::Pellenex.Data.CElement* a0, int a1) { global::Native.Set((void*)a0, "duv", a1); }
  public static int dut(global::Pellenex.Data.CElement* a0) { return global::Native.Get<int>((void*)a0, "dut"); }
  public static void dus(global::Pellenex.Data.CElement* a0, int a1) { global::Native.Set((void*)a0, "dut", a1); }
  public static global::Pellenex.ElementType dur(global::Pellenex.Data.CElement* a0) { return global::Native.Get<global::Pellenex.ElementType>((void*)a0, "dur"); }
  public static void duq(global::Pellenex.Data.CElement* a0, global::Pellenex.ElementType a1) { global::Native.Set((void*)a0, "dur", a1); }
  public static int dun(global::Pellenex.Data.CElement* a0) { return global::Native.Get<int>((void*)a0, "dun"); }
  public static void dum(global::Pellenex.Data.CElement* a0, int a1) { global::Native.Set((void*)a0, "dun", a1); }
  public static double dul(global::Pellenex.Data.CElement* a0) { return global::Native.Get<double>((void*)a0, "dul"); }
  public static void duk(global::Pellenex.Data.CElement* a0, double a1) { global::Native.Set((void*)a0, "dul", a1); }
  public static global::Pellenex.Data.COffset* duj(global::Pellenex.Data.CElement* a0) { return (global::Pellenex.Data.COffset*)global::Native.Ptr((void*)a0, "duj"); }
  public static void dui(global::Pellenex.Data.COffset* a0, double a1) { global::Native.Set((void*)a0, "edy", a1); }
  public static void duh(global::Pellenex.Data.COffset* a0, double a1) { global::Native.Set((void*)a0, "edx", a1); }
  public static void dug(global::Pellenex.Data.COffset* a0, double a1) { global::Native.Set((void*)a0, "edw", a1); }
  public static void duf(global::Pellenex.Data.COffset* a0, double a1) { global::Native.Set((void*)a0, "edv", a1); }
  public static bool duc(global::Pellenex.Data.CElement* a0) { return global::Native.Get<bool>((void*)a0, "duc"); }
  public static void dub(global::Pellenex.Data.CElement* a0, bool a1) { global::Native.Set((void*)a0, "duc", a1); }
  public static void dsx(global::Pellenex.Data.CElement* a0) { }
  public static void dvq(global::Pellenex.Data.Design.CMatFabric* a0) { }
  public static void dyb(global::Pellenex.Data.CFaceLoad* a0) { }
  public static void dvs(global::Pellenex.Data.CFaceLoad* a0) { }
  public static void dys(global::Pellenex.Data.CFaceThermalLoad* a0) { }
  public static void dtn(global::Pellenex.Data.CRestraint* a0) { }
  public static double dud(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1) { return global::Native.Get<double>((void*)a0, "dud", a1); }
  public static global::Pellenex.Geometry.CVector2d* dyj(global::Pellenex.Data.CFaceLoadBase* a0) { return (global::Pellenex.Geometry.CVector2d*)global::Native.Ptr((void*)a0, "dyj"); }
  public static void duf(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1, double a2) { global::Native.Set((void*)a0, "dud", a2, a1); }
  public static double edy(global::Pellenex.Data.COffset* a0) { return global::Native.Get<double>((void*)a0, "edy"); }
  public static double dyv(global::Pellenex.Data.CFaceThermalLoad* a0, int a1) { return global::Native.Get<double>((void*)a0, "dyv", a1); }
  public static double edx(global::Pellenex.Data.COffset* a0) { return global::Native.Get<double>((void*)a0, "edx"); }
  public static void dyu(global::Pellenex.Data.CFaceThermalLoad* a0, int a1, double a2) { global::Native.Set((void*)a0, "dyv", a2, a1); }
  public static double* edw(global::Pellenex.Data.COffset* a0) { return (double*)global::Native.Ptr((void*)a0, "edw"); }
  public static double* edv(global::Pellenex.Data.COffset* a0) { return (double*)global::Native.Ptr((void*)a0, "edv"); }
  public static void dxa(global::Pellenex.Data.Design.CMatFrp* a0) { }
  public static void ets(global::Pellenex.GsaAnalysisManager.CStartupController* a0) { }
  public static void ett(global::Pellenex.GwDat.CStartupController* a0) { }
  public static void efv(global::Pellenex.Data.CNodeLoad* a0) { }
  public static void dqg(global::Pellenex.NamedEntity* a0, uint a1) { global::Native.Set((void*)a0, "Colour", a1); }
  public static global::Pellenex.Data.COffset* eeg(global::Pellenex.Data.CMember* a0) { return (global::Pellenex.Data.COffset*)global::Native.Ptr((void*)a0, "eeg"); }
  public static void dwr(global::Pellenex.Data.COffset* a0, double a1) { dui(a0, a1); }
  public static void dwq(global::Pellenex.Data.COffset* a0, double a1) { duh(a0, a1); }
  public static void dwp(global::Pellenex.Data.COffset* a0, double a1) { dug(a0, a1); }
  public static void dwo(global::Pellenex.Data.COffset* a0, double a1) { duf(a0, a1); }
  public static void eee(global::Pellenex.Data.COffset* a0, int a1, bool a2) { ebu(a0, a1, a2); }
  public static void ecp(global::Pellenex.Data.CRestraint* a0) { global::Native.Set((void*)a0, "Flags", 0); }
  public static void dtm(global::Pellenex.Data.CRestraint* a0, int a1) { global::Native.Set((void*)a0, "Flags", global::Native.Get<int>((void*)a0, "Flags") | a1); }
  public static global::Pellenex.Data.CMember.RestraintOption edj(global::Pellenex.Data.CMember* a0) { return global::Native.Get<global::Pellenex.Data.CMember.RestraintOption>((void*)a0, "edj"); }
  public static global::Pellenex.Data.CRestraint* dwb(global::Pellenex.Data.CMember* a0, int a1) { return dts(a0, a1); }
  public static void dwa(global::Pellenex.Data.CMember* a0, int a1, global::Pellenex.Data.CRestraint* a2) { dtr(a0, a1, a2); }
  public static global::Pellenex.CMemberInternalRestraint* dwf(global::Pellenex.Data.CMember* a0) { return (global::Pellenex.CMemberInternalRestraint*)global::Native.Ptr((void*)a0, "dwf"); }
  public static void dvs(global::Pellenex.Data.CMember* a0, global::Pellenex.CMemberInternalRestraint* a1) { global::Native.Set((void*)a0, "dwf", a1); }
  public static void edi(global::Pellenex.Data.CMember* a0, global::Pellenex.Data.CMember.RestraintOption a1) { global::Native.Set((void*)a0, "edj", a1); }
  public static void eco(global::Pellenex.Data.CRestraint* a0) { }
  public static void dyw(global::Pellenex.Data.CFaceThermalLoad* a0, global::Pellenex.Data.CFaceThermalLoad.ThermalType a1) { global::Native.Set((void*)a0, "dyw", a1); }
  internal static int bdc;
  internal static int bdi;
  public static int eaw(global::Pellenex.Data.COffset* a0, int a1) { return global::Native.Get<int>((void*)a0, "eaw", a1); }
  public static bool eax(int a0) { return a0 != 0; }
  public static double eav(int a0) { return global::Native.Get<double>(null, "eav", a0); }
  public static int dtw(global::Pellenex.Data.CMember* a0) { return global::Native.Get<int>((void*)a0, "dtw"); }
  public static double dtx(int a0) { return global::Native.Get<double>(null, "dtx", a0); }
  public static void dtv(int a0, double a1) { global::Native.Set(null, "dtx", a1, a0); }
  public static global::Pellenex.Data.LoadPos dtu(int a0) { return global::Native.Get<global::Pellenex.Data.LoadPos>(null, "dtu", a0); }
  public static void dtt(int a0, global::Pellenex.Data.LoadPos a1) { global::Native.Set(null, "dtu", a1, a0); }
  public static global::Pellenex.Data.CRestraint* dtq(int a0, int a1, bool a2) { return (global::Pellenex.Data.CRestraint*)global::Native.Ptr(null, "dtq", a0, a1, a2); }
  public static global::Pellenex.Data.CRestraint* dti(int a0, int a1, bool a2) { return (global::Pellenex.Data.CRestraint*)global::Native.Ptr(null, "dti", a0, a1, a2); }
  public static int dup(global::Pellenex.Data.CElement* a0) { return global::Native.Get<int>((void*)a0, "dup"); }
  public static int djt(global::Pellenex.NamedEntity* a0) { return global::Native.Get<int>((void*)a0, "djt"); }
  public static global::GsaAPI.SupportType GetManagedSupportType(int a0) { return global::Native.Get<global::GsaAPI.SupportType>(null, "ManagedSupportType", a0); }
  public static int GetReferenceEdge(int a0) { return global::Native.Get<int>(null, "ReferenceEdge", a0); }
  public static sbyte* djv(int a0) { return global::Native.Str(null, "djv", a0); }
}
namespace msclr.interop.details {
internal unsafe partial struct ajk {
}
}
internal unsafe partial struct mw {
}
internal unsafe partial struct mx {
}
internal static unsafe partial class NativeHeap {
  public static void Delete(void* a0, ulong a1) { }
  public static global::Pellenex.Data.CGridLineLoad* New(ulong a0) { return (global::Pellenex.Data.CGridLineLoad*)global::Native.New(); }
}
internal unsafe partial struct NativeLineCollection {
}
internal static unsafe partial class NativeMemory {
  public static void Delete(void* a0, ulong a1) { }
}
internal static unsafe partial class NativeMethods {
  public static void DestroyUnit(global::Pellenex.Data.CUnit* a0) { }
  public static void DestroyEntList(global::Pellenex.Data.CEntList* a0) { }
  public static void msclr_interop_FreeNativeString(void* a0) { }
  public static void StandardLibrary_NativeVectorStorage_copy(global::StandardLibrary.NativeVectorStorage* a0, global::StandardLibrary.NativeVectorStorage* a1) { }
  public static void StandardLibrary_NativeVectorStorage_destroy(global::StandardLibrary.NativeVectorStorage* a0) { }
  public static void StandardLibrary_NativeValueHolder_copy(global::StandardLibrary.NativeValueHolder* a0, global::StandardLibrary.NativeValueHolder* a1) { }
  public static void StandardLibrary_NativeValueHolder_destroy(global::StandardLibrary.NativeValueHolder* a0) { }
  public static void StandardLibrary_NativeStringHolder_copy(global::StandardLibrary.NativeStringHolder* a0, global::StandardLibrary.NativeStringHolder* a1) { }
  public static void StandardLibrary_NativeStringHolder_destroy(global::StandardLibrary.NativeStringHolder* a0) { }
  public static void delete(void* a0, ulong a1) { }
  public static void StandardLibrary_NativeBufferHandle_copy(global::StandardLibrary.NativeBufferHandle* a0, global::StandardLibrary.NativeBufferHandle* a1) { }
  public static void DataApi_DataApi_destructor_0(global::Pellenex.DataApi* a0) { }
  public static void Pellenex_Data_Design_CMatTimber_destructor(global::Pellenex.Data.Design.CMatTimber* a0) { }
  public static void Pellenex_Data_Design_CMatSteel_destructor(global::Pellenex.Data.Design.CMatSteel* a0) { }
}
internal static unsafe partial class NativeModule {
  public static global::GsaAPI.EntityList ToEntityList(global::Pellenex.Data.CEntList* a0) { return global::Native.Get<global::GsaAPI.EntityList>((void*)a0, "ToEntityList"); }
  public static void Delete(void* a0, ulong a1) { }
}
internal static unsafe partial class NativeString {
  public static sbyte* Chars(int a0) { return global::Native.Str(null, "Chars", a0); }
}
internal unsafe partial struct pe {
}
namespace Pellenex {
internal unsafe partial struct Annotation {
  public void Destroy() { }
}
}
namespace Pellenex {
internal unsafe partial struct CList {
  public static global::Pellenex.SelType GetEntityType(global::Pellenex.Data.CEntList* a0) { return global::Native.Get<global::Pellenex.SelType>((void*)a0, "EntityType"); }
  public static void SetEntityType(global::Pellenex.Data.CEntList* a0, global::Pellenex.SelType a1) { global::Native.Set((void*)a0, "EntityType", a1); }
  public static string GetDefinition(global::Pellenex.Data.CEntList* a0) { return global::Native.Get<string>((void*)a0, "Definition"); }
  public static void SetDefinition(global::Pellenex.Data.CEntList* a0, string a1) { global::Native.Set((void*)a0, "Definition", a1); }
}
}
namespace Pellenex {
internal unsafe partial struct CMemberInternalRestraint {
}
}
namespace Pellenex {
internal enum CurveFit {  }
}
namespace Pellenex.Data {
internal unsafe partial struct CBeamLoad {
  public static global::Pellenex.Data.CBeamLoad.LoadType GetLoadType(global::Pellenex.Data.CBeamLoad* a0) { return global::Native.Get<global::Pellenex.Data.CBeamLoad.LoadType>((void*)a0, "LoadType"); }
  public static void SetLoadType(global::Pellenex.Data.CBeamLoad* a0, global::Pellenex.Data.CBeamLoad.LoadType a1) { global::Native.Set((void*)a0, "LoadType", a1); }
  public static int GetAxisId(global::Pellenex.Data.CBeamLoad* a0) { return global::Native.Get<int>((void*)a0, "AxisId"); }
  public static void SetAxisId(global::Pellenex.Data.CBeamLoad* a0, int a1) { global::Native.Set((void*)a0, "AxisId", a1); }
  public static bool IsProjected(global::Pellenex.Data.CBeamLoad* a0) { return global::Native.Get<bool>((void*)a0, "Projected"); }
  public static void SetProjected(global::Pellenex.Data.CBeamLoad* a0, bool a1) { global::Native.Set((void*)a0, "Projected", a1); }
  public static double GetPosition(global::Pellenex.Data.CBeamLoad* a0, int a1) { return global::Native.Get<double>((void*)a0, "Position", a1); }
  public static void SetPosition(global::Pellenex.Data.CBeamLoad* a0, int a1, double a2) { global::Native.Set((void*)a0, "Position", a2, a1); }
  public static global::Pellenex.Direction GetDirection(global::Pellenex.Data.CBeamLoad* a0) { return global::Native.Get<global::Pellenex.Direction>((void*)a0, "Direction"); }
  public static void SetDirection(global::Pellenex.Data.CBeamLoad* a0, global::Pellenex.Direction a1) { global::Native.Set((void*)a0, "Direction", a1); }
  public static double GetValue(global::Pellenex.Data.CBeamLoad* a0, int a1) { return global::Native.Get<double>((void*)a0, "Value", a1); }
  public static void SetValue(global::Pellenex.Data.CBeamLoad* a0, int a1, double a2) { global::Native.Set((void*)a0, "Value", a2, a1); }
  public static void Destroy(global::Pellenex.Data.CBeamLoad* a0) { }
internal enum LoadType {  }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CBeamThermalLoad {
  public static double GetValue(global::Pellenex.Data.CBeamThermalLoad* a0, int a1) { return global::Native.Get<double>((void*)a0, "Value", a1); }
  public static void SetValue(global::Pellenex.Data.CBeamThermalLoad* a0, int a1, double a2) { global::Native.Set((void*)a0, "Value", a2, a1); }
  public static void Destroy(global::Pellenex.Data.CBeamThermalLoad* a0) { }
  public static void SetLoadType(global::Pellenex.Data.CBeamThermalLoad* a0, global::Pellenex.Data.CBeamThermalLoad.ThermalType a1) { global::Native.Set((void*)a0, "LoadType", a1); }
internal enum ThermalType { UNIFORM_THERMAL_TYPE }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CEdgeLoad {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CElement {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CFaceLoad {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CFaceLoadBase {
internal enum Load2D {  }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CFaceThermalLoad {
internal enum ThermalType { UNIFORM }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGravityLoad {
  public int GetCase() { return global::Native.Get<int>(global::Native.Addr(ref this), "Case"); }
  public void SetCase(int a0) { global::Native.Set(global::Native.Addr(ref this), "Case", a0); }
  public void Destroy() { }
  public global::Pellenex.Geometry.CVector3d* GetFactor() { return (global::Pellenex.Geometry.CVector3d*)global::Native.Ptr(global::Native.Addr(ref this), "Factor"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridAreaLoad {
  public double GetValue() { return global::Native.Get<double>(global::Native.Addr(ref this), "Value"); }
  public void SetValue(double a0) { global::Native.Set(global::Native.Addr(ref this), "Value", a0); }
  public int GetPolyLineReference() { return global::Native.Get<int>(global::Native.Addr(ref this), "PolyLineReference"); }
  public void SetPolyLineRef(int a0) { global::Native.Set(global::Native.Addr(ref this), "PolyLineReference", a0); }
  public int GetPolyLineType() { return global::Native.Get<int>(global::Native.Addr(ref this), "PolyLineType"); }
  public void SetPolyLineType(global::Pellenex.Data.CGridAreaLoad.Shape a0) { global::Native.Set(global::Native.Addr(ref this), "PolyLineType", a0); }
  public void Destroy() { }
internal enum Shape {  }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridLine {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridLineLoad {
  public void Destruct() { }
  public double GetValue(int a0) { return global::Native.Get<double>(global::Native.Addr(ref this), "Value", a0); }
  public void SetValue(int a0, double a1) { global::Native.Set(global::Native.Addr(ref this), "Value", a1, a0); }
  public int GetPolyLineReference() { return global::Native.Get<int>(global::Native.Addr(ref this), "PolyLineReference"); }
  public void SetPolyLineReference(int a0, bool a1) { global::Native.Set(global::Native.Addr(ref this), "PolyLineReference", a0); }
  public void SetShape(global::Pellenex.Data.CGridLineLoad.Shape a0) { global::Native.Set(global::Native.Addr(ref this), "Shape", a0); }
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
  public global::Pellenex.Data.CGridLineLoad.Shape GetShape() { return global::Native.Get<global::Pellenex.Data.CGridLineLoad.Shape>(global::Native.Addr(ref this), "Shape"); }
internal enum Shape { kPolyline, kPolyLineRef }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridLoadBase {
  public bool IsProjected() { return global::Native.Get<bool>(global::Native.Addr(ref this), "Projected"); }
  public void SetIsProjected(bool a0) { global::Native.Set(global::Native.Addr(ref this), "Projected", a0); }
  public int GetCase() { return global::Native.Get<int>(global::Native.Addr(ref this), "Case"); }
  public void SetCase(int a0) { global::Native.Set(global::Native.Addr(ref this), "Case", a0); }
  public int GetAxisProperty() { return global::Native.Get<int>(global::Native.Addr(ref this), "AxisProperty"); }
  public void SetAxisProperty(int a0) { global::Native.Set(global::Native.Addr(ref this), "AxisProperty", a0); }
  public int GetGridSurface() { return global::Native.Get<int>(global::Native.Addr(ref this), "GridSurface"); }
  public void SetGridSurface(int a0) { global::Native.Set(global::Native.Addr(ref this), "GridSurface", a0); }
  public int GetLoadDirection() { return global::Native.Get<int>(global::Native.Addr(ref this), "LoadDirection"); }
  public void SetLoadDirection(global::Pellenex.Direction a0) { global::Native.Set(global::Native.Addr(ref this), "LoadDirection", a0); }
  public static void SetIsProjected(global::Pellenex.Data.CGridLoadBase* a0, bool a1) { global::Native.Set((void*)a0, "Projected", a1); }
  public static bool IsProjected(global::Pellenex.Data.CGridLoadBase* a0) { return global::Native.Get<bool>((void*)a0, "Projected"); }
  public static int GetCase(global::Pellenex.Data.CGridLoadBase* a0) { return global::Native.Get<int>((void*)a0, "Case"); }
  public static void SetCase(global::Pellenex.Data.CGridLoadBase* a0, int a1) { global::Native.Set((void*)a0, "Case", a1); }
  public static int GetAxisProperty(global::Pellenex.Data.CGridLoadBase* a0) { return global::Native.Get<int>((void*)a0, "AxisProperty"); }
  public static void SetAxisProperty(global::Pellenex.Data.CGridLoadBase* a0, int a1) { global::Native.Set((void*)a0, "AxisProperty", a1); }
  public static int GetSurface(global::Pellenex.Data.CGridLoadBase* a0) { return global::Native.Get<int>((void*)a0, "Surface"); }
  public static void SetSurface(global::Pellenex.Data.CGridLoadBase* a0, int a1) { global::Native.Set((void*)a0, "Surface", a1); }
  public static int GetDirection(global::Pellenex.Data.CGridLoadBase* a0) { return global::Native.Get<int>((void*)a0, "Direction"); }
  public static void SetDirection(global::Pellenex.Data.CGridLoadBase* a0, global::Pellenex.Direction a1) { global::Native.Set((void*)a0, "Direction", a1); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridPlane {
  public void Destruct() { }
  public void SetStoreyType(bool a0) { global::Native.Set(global::Native.Addr(ref this), "StoreyType", a0); }
  public bool GetStoreyType() { return global::Native.Get<bool>(global::Native.Addr(ref this), "StoreyType"); }
  public int GetAxis() { return global::Native.Get<int>(global::Native.Addr(ref this), "Axis"); }
  public void SetAxis(int a0) { global::Native.Set(global::Native.Addr(ref this), "Axis", a0); }
  public double GetElevation() { return global::Native.Get<double>(global::Native.Addr(ref this), "Elevation"); }
  public void SetElevation(double a0) { global::Native.Set(global::Native.Addr(ref this), "Elevation", a0); }
  public double GetTolerance(global::Pellenex.Data.Level a0) { return global::Native.Get<double>(global::Native.Addr(ref this), "Tolerance", a0); }
  public void SetTolerance(global::Pellenex.Data.Level a0, double a1) { global::Native.Set(global::Native.Addr(ref this), "Tolerance", a1, a0); }
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridPointLoad {
  public void Destruct() { }
  public double GetValue() { return global::Native.Get<double>(global::Native.Addr(ref this), "Value"); }
  public void SetValue(double a0) { global::Native.Set(global::Native.Addr(ref this), "Value", a0); }
  public double* GetXPtr() { return (double*)global::Native.Ptr(global::Native.Addr(ref this), "XPtr"); }
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CGridSurface {
  public int GetGridPlane() { return global::Native.Get<int>(global::Native.Addr(ref this), "GridPlane"); }
  public void Destruct() { }
  public void SetGridPlane(int a0) { global::Native.Set(global::Native.Addr(ref this), "GridPlane", a0); }
  public double GetDirection() { return global::Native.Get<double>(global::Native.Addr(ref this), "Direction"); }
  public void SetDirection(double a0) { global::Native.Set(global::Native.Addr(ref this), "Direction", a0); }
  public double GetTolerance() { return global::Native.Get<double>(global::Native.Addr(ref this), "Tolerance"); }
  public void SetTolerance(double a0) { global::Native.Set(global::Native.Addr(ref this), "Tolerance", a0); }
  public int GetElementType() { return global::Native.Get<int>(global::Native.Addr(ref this), "ElementType"); }
  public void SetElementType(int a0) { global::Native.Set(global::Native.Addr(ref this), "ElementType", a0); }
  public int GetSpanType() { return global::Native.Get<int>(global::Native.Addr(ref this), "SpanType"); }
  public void SetSpanType(global::Pellenex.Data.GridSpan a0) { global::Native.Set(global::Native.Addr(ref this), "SpanType", a0); }
  public int GetExpansionType() { return global::Native.Get<int>(global::Native.Addr(ref this), "ExpansionType"); }
  public void SetExpansionType(global::Pellenex.Data.GridExpn a0) { global::Native.Set(global::Native.Addr(ref this), "ExpansionType", a0); }
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CLoadBase {
  public static int Get_iCase(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<int>((void*)a0, "iCase"); }
  public static void Set_iCase(global::Pellenex.Data.CLoadBase* a0, int a1) { global::Native.Set((void*)a0, "iCase", a1); }
  public static int GetLoadCase(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<int>((void*)a0, "LoadCase"); }
  public static void SetLoadCase(global::Pellenex.Data.CLoadBase* a0, int a1) { global::Native.Set((void*)a0, "LoadCase", a1); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CLoadCaseTitle {
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CMember {
internal enum RestraintOption { END_AND_INTERNAL_RESTRAINT, END_RESTRAINT_AND_GEOMETRY, USER_SPECIFIED }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CNode {
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
  public int GetAxis() { return global::Native.Get<int>(global::Native.Addr(ref this), "Axis"); }
  public void SetAxis(int a0) { global::Native.Set(global::Native.Addr(ref this), "Axis", a0); }
  public int GetSpring() { return global::Native.Get<int>(global::Native.Addr(ref this), "Spring"); }
  public void SetSpring(int a0) { global::Native.Set(global::Native.Addr(ref this), "Spring", a0); }
  public int GetMass() { return global::Native.Get<int>(global::Native.Addr(ref this), "Mass"); }
  public void SetMass(int a0) { global::Native.Set(global::Native.Addr(ref this), "Mass", a0); }
  public int GetDamper() { return global::Native.Get<int>(global::Native.Addr(ref this), "Damper"); }
  public void SetDamper(int a0) { global::Native.Set(global::Native.Addr(ref this), "Damper", a0); }
  public global::Pellenex.Geometry.CVector3d* GetPos() { return (global::Pellenex.Geometry.CVector3d*)global::Native.Ptr(global::Native.Addr(ref this), "Pos"); }
  public void SetColour(uint a0) { global::Native.Set(global::Native.Addr(ref this), "Colour", a0); }
  public global::Pellenex.Vbool6* GetRestraint() { return (global::Pellenex.Vbool6*)global::Native.Ptr(global::Native.Addr(ref this), "Restraint"); }
  public void Destruct() { }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CNodeLoad {
  public static int GetEffectiveAxisProperty(global::Pellenex.Data.CNodeLoad* a0) { return global::Native.Get<int>((void*)a0, "Axis"); }
  public static void SetAxis(global::Pellenex.Data.CNodeLoad* a0, int a1) { global::Native.Set((void*)a0, "Axis", a1); }
  public static global::Pellenex.Direction GetDirection(global::Pellenex.Data.CNodeLoad* a0) { return global::Native.Get<global::Pellenex.Direction>((void*)a0, "Direction"); }
  public static void SetDirection(global::Pellenex.Data.CNodeLoad* a0, global::Pellenex.Direction a1) { global::Native.Set((void*)a0, "Direction", a1); }
  public static double GetValue(global::Pellenex.Data.CNodeLoad* a0) { return global::Native.Get<double>((void*)a0, "Value"); }
  public static void SetValue(global::Pellenex.Data.CNodeLoad* a0, double a1) { global::Native.Set((void*)a0, "Value", a1); }
  public sbyte* GetName() { return global::Native.Str(global::Native.Addr(ref this), "Name"); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct COffset {
}
}
namespace Pellenex.Data {
internal unsafe partial struct COpView {
internal unsafe partial struct SOpData {
}
}
}
namespace Pellenex.Data {
internal unsafe partial struct CPolyline {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CProp2D {
  public static double* GetModMass(global::Pellenex.Data.CProp2D* a0) { return (double*)global::Native.Ptr((void*)a0, "ModMass"); }
  public static void SetModMass(global::Pellenex.Data.CProp2D* a0, double a1) { global::Native.Set((void*)a0, "ModMass", a1); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CProp3D {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CProp3dMod {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CRestraint {
  public static void Destroy(global::Pellenex.Data.CRestraint* a0) { }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CSecAnalysis {
  public static void Destroy(global::Pellenex.Data.CSecAnalysis* a0) { }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CSecGeom {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CSecMod {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CSection {
}
}
namespace Pellenex.Data {
internal unsafe partial struct CSpringProp {
  public double GetLockup(bool a0) { return global::Native.Get<double>(global::Native.Addr(ref this), "Lockup", a0); }
  public void SetLockup(bool a0, double a1) { global::Native.Set(global::Native.Addr(ref this), "Lockup", a1, a0); }
  public void SetType(int a0) { global::Native.Set(global::Native.Addr(ref this), "Type", a0); }
  public static void Destroy(global::Pellenex.Data.CSpringProp* a0) { }
  public static void create_this(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Data.SpringType a1) { }
  public static double get_DampingRatio(global::Pellenex.Data.CSpringProp* a0) { return global::Native.Get<double>((void*)a0, "get_DampingRatio"); }
  public static void set_DampingRatio(global::Pellenex.Data.CSpringProp* a0, double a1) { global::Native.Set((void*)a0, "get_DampingRatio", a1); }
  public double GetValue(global::Pellenex.Direction a0) { return global::Native.Get<double>(global::Native.Addr(ref this), "Value", a0); }
  public double SetValue(global::Pellenex.Direction a0, double a1) { global::Native.Set(global::Native.Addr(ref this), "Value", a1, a0); return a1; }
  public int* GetPropPtr(global::Pellenex.Direction a0) { return (int*)global::Native.Ptr(global::Native.Addr(ref this), "PropPtr", a0); }
  public double GetStiffness(global::Pellenex.Direction a0) { return global::Native.Get<double>(global::Native.Addr(ref this), "Stiffness", a0); }
  public void SetStiffness(global::Pellenex.Direction a0, double a1) { global::Native.Set(global::Native.Addr(ref this), "Stiffness", a1, a0); }
  public static double get_Stiffness(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1) { return global::Native.Get<double>((void*)a0, "Stiffness", a1); }
  public static void set_Stiffness(global::Pellenex.Data.CSpringProp* a0, global::Pellenex.Direction a1, double a2) { global::Native.Set((void*)a0, "Stiffness", a2, a1); }
}
}
namespace Pellenex.Data {
internal unsafe partial struct CTitles {
  public static void Destroy(global::Pellenex.Data.CTitles* a0) { }
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatConc {
  public static void Destroy(global::Pellenex.Data.Design.CMatConc* a0) { }
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatFabric {
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatFrp {
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatGlass {
  public void Destroy() { }
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatRebar {
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatSteel {
}
}
namespace Pellenex.Data.Design {
internal unsafe partial struct CMatTimber {
}
}
namespace Pellenex.Data {
internal enum El2DLayer {  }
}
namespace Pellenex.Data {
internal unsafe partial struct ExportWrapper {
  public static int CLoadBase_case(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<int>((void*)a0, "CLoadBase_case"); }
  public static void CLoadBase_set_case_int(global::Pellenex.Data.CLoadBase* a0, int a1) { global::Native.Set((void*)a0, "CLoadBase_case", a1); }
  public static int CLoadBase_int_prop(global::Pellenex.Data.CLoadBase* a0, int a1) { return global::Native.Get<int>((void*)a0, "CLoadBase_int_prop", a1); }
  public static void CLoadBase_set_int_prop(global::Pellenex.Data.CLoadBase* a0, int a1, int a2) { global::Native.Set((void*)a0, "CLoadBase_int_prop", a2, a1); }
  public static global::Pellenex.Direction CLoadBase_direction(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<global::Pellenex.Direction>((void*)a0, "CLoadBase_direction"); }
  public static void CLoadBase_set_direction(global::Pellenex.Data.CLoadBase* a0, global::Pellenex.Direction a1) { global::Native.Set((void*)a0, "CLoadBase_direction", a1); }
  public static void Delete(void* a0, ulong a1) { }
  public static int CUnit_get_suffix(global::Pellenex.Data.CUnit* a0, global::Pellenex.Dimension a1) { return global::Native.Get<int>((void*)a0, "CUnit_get_suffix", a1); }
  public static void CUnit_set_suffix(global::Pellenex.Data.CUnit* a0, global::Pellenex.Dimension a1, int a2) { global::Native.Set((void*)a0, "CUnit_get_suffix", a2, a1); }
  public static void CEdgeLoad_set_uni_val(global::Pellenex.Data.CEdgeLoad* a0, int a1, double a2) { global::Native.Set((void*)a0, "CEdgeLoad_uni_val", a2, a1); }
  public static int CEdgeLoad_edge(global::Pellenex.Data.CEdgeLoad* a0) { return global::Native.Get<int>((void*)a0, "CEdgeLoad_edge"); }
  public static void CEdgeLoad_set_edge(global::Pellenex.Data.CEdgeLoad* a0, int a1) { global::Native.Set((void*)a0, "CEdgeLoad_edge", a1); }
  public static double CEdgeLoad_uni_val(global::Pellenex.Data.CEdgeLoad* a0, int a1) { return global::Native.Get<double>((void*)a0, "CEdgeLoad_uni_val", a1); }
  public static void CNumFormat_set_num_format(global::Pellenex.Util.CNumFormat* a0, global::Pellenex.Util.NumFormat a1) { global::Native.Set((void*)a0, "CNumFormat_num_format", a1); }
  public static void CNumFormat_set_limiting_val(global::Pellenex.Util.CNumFormat* a0, double a1) { global::Native.Set((void*)a0, "CNumFormat_get_limiting_val", a1); }
  public static void CNumFormat_set_decimal_precision(global::Pellenex.Util.CNumFormat* a0, int a1, bool a2) { global::Native.Set((void*)a0, "CNumFormat_get_decimal_precision", a1); }
  public static void CNumFormat_set_eng_sig_fig(global::Pellenex.Util.CNumFormat* a0, int a1) { global::Native.Set((void*)a0, "CNumFormat_get_eng_sig_fig", a1); }
  public static void CNumFormat_set_sci_sig_fig(global::Pellenex.Util.CNumFormat* a0, int a1) { global::Native.Set((void*)a0, "CNumFormat_get_sci_sig_fig", a1); }
  public static int CNumFormat_num_format(global::Pellenex.Util.CNumFormat* a0) { return global::Native.Get<int>((void*)a0, "CNumFormat_num_format"); }
  public static int CNumFormat_get_eng_sig_fig(global::Pellenex.Util.CNumFormat* a0) { return global::Native.Get<int>((void*)a0, "CNumFormat_get_eng_sig_fig"); }
  public static int CNumFormat_get_decimal_precision(global::Pellenex.Util.CNumFormat* a0) { return global::Native.Get<int>((void*)a0, "CNumFormat_get_decimal_precision"); }
  public static int CNumFormat_get_sci_sig_fig(global::Pellenex.Util.CNumFormat* a0) { return global::Native.Get<int>((void*)a0, "CNumFormat_get_sci_sig_fig"); }
  public static double CNumFormat_get_limiting_val(global::Pellenex.Util.CNumFormat* a0) { return global::Native.Get<double>((void*)a0, "CNumFormat_get_limiting_val"); }
  public static void COpView_update_op_data(global::Pellenex.Data.COpView* a0, int a1) { }
  public static void LoadPanel_destruct(global::Pellenex.Data.LoadPanel* a0) { }
  public static void COpView_set_summary_off(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_is_summary_off", a1); }
  public static void COpView_set_table_and_summary(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_table_and_summary", a1); }
  public static bool COpView_by_case(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_by_case"); }
  public static void COpView_set_by_case(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_by_case", a1); }
  public static bool COpView_by_group(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_by_group"); }
  public static void COpView_set_by_group(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_by_group", a1); }
  public static bool COpView_by_property(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_by_property"); }
  public static void COpView_set_by_property(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_by_property", a1); }
  public static bool COpView_omit_notes(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_omit_notes"); }
  public static void NamedEntity_set_colour(global::Pellenex.NamedEntity* a0, uint a1) { global::Native.Set((void*)a0, "Colour", a1); }
  public static void COpView_set_omit_notes(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_omit_notes", a1); }
  public static bool COpView_is_table_off(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_is_table_off"); }
  public static int LoadPanel_prop_ref(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<int>((void*)a0, "LoadPanel_prop_ref"); }
  public static void COpView_set_table_off(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_is_table_off", a1); }
  public static bool COpView_is_summary_off(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_is_summary_off"); }
  public static void LoadPanel_set_prop_ref(global::Pellenex.Data.LoadPanel* a0, int a1) { global::Native.Set((void*)a0, "LoadPanel_prop_ref", a1); }
  public static int LoadPanel_grp_ref(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<int>((void*)a0, "LoadPanel_grp_ref"); }
  public static bool COpView_is_auto_disp(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_is_auto_disp"); }
  public static void COpView_set_auto_disp(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_is_auto_disp", a1); }
  public static void LoadPanel_set_grp_ref(global::Pellenex.Data.LoadPanel* a0, int a1) { global::Native.Set((void*)a0, "LoadPanel_grp_ref", a1); }
  public static bool COpView_is_auto_force(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_is_auto_force"); }
  public static double LoadPanel_orient_angle(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<double>((void*)a0, "LoadPanel_orient_angle"); }
  public static void COpView_set_auto_force(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_is_auto_force", a1); }
  public static bool COpView_detailed_truss_results(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_detailed_truss_results"); }
  public static void LoadPanel_set_orient_angle(global::Pellenex.Data.LoadPanel* a0, double a1) { global::Native.Set((void*)a0, "LoadPanel_orient_angle", a1); }
  public static void COpView_set_detailed_truss_results(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_detailed_truss_results", a1); }
  public static bool LoadPanel_dummy(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<bool>((void*)a0, "LoadPanel_dummy"); }
  public static bool COpView_centre_values(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_centre_values"); }
  public static void LoadPanel_set_dummy(global::Pellenex.Data.LoadPanel* a0, bool a1) { global::Native.Set((void*)a0, "LoadPanel_dummy", a1); }
  public static void COpView_set_centre_values(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_centre_values", a1); }
  public static bool COpView_element_averaging(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_element_averaging"); }
  public static void COpView_set_element_averaging(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_element_averaging", a1); }
  public static bool COpView_include_name(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_include_name"); }
  public static void COpView_set_include_name(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_include_name", a1); }
  public static bool COpView_with_message1_numbers(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_with_message1_numbers"); }
  public static void COpView_set_with_message1_numbers(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_with_message1_numbers", a1); }
  public static bool COpView_with_message1_names(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_with_message1_names"); }
  public static void COpView_set_with_message1_names(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_with_message1_names", a1); }
  public static bool COpView_envelope_subject_only(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_envelope_subject_only"); }
  public static void COpView_set_envelope_subject_only(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_envelope_subject_only", a1); }
  public static bool COpView_one_row_entity(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_one_row_entity"); }
  public static void COpView_set_one_row_entity(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_one_row_entity", a1); }
  public static bool COpView_repeat_columns(global::Pellenex.Data.COpView* a0) { return global::Native.Get<bool>((void*)a0, "COpView_repeat_columns"); }
  public static void COpView_set_repeat_columns(global::Pellenex.Data.COpView* a0, bool a1) { global::Native.Set((void*)a0, "COpView_repeat_columns", a1); }
  public static global::Pellenex.Data.CUnit* COpView_units(global::Pellenex.Data.COpView* a0) { return (global::Pellenex.Data.CUnit*)global::Native.Ptr((void*)a0, "COpView_units"); }
  public static void COpView_set_units(global::Pellenex.Data.COpView* a0, global::Pellenex.Data.CUnit* a1) { global::Native.Set((void*)a0, "COpView_units", a1); }
  public static int COpView_sys_type(global::Pellenex.Data.COpView* a0) { return global::Native.Get<int>((void*)a0, "COpView_sys_type"); }
  public static void COpView_set_sys_type(global::Pellenex.Data.COpView* a0, int a1) { global::Native.Set((void*)a0, "COpView_sys_type", a1); }
  public static global::Pellenex.Data.El2DLayer COpView_el_2d_layer(global::Pellenex.Data.COpView* a0) { return global::Native.Get<global::Pellenex.Data.El2DLayer>((void*)a0, "COpView_el_2d_layer"); }
  public static void COpView_set_el_2d_layer(global::Pellenex.Data.COpView* a0, global::Pellenex.Data.El2DLayer a1) { global::Native.Set((void*)a0, "COpView_el_2d_layer", a1); }
  public static int COpView_disp_points(global::Pellenex.Data.COpView* a0) { return global::Native.Get<int>((void*)a0, "COpView_disp_points"); }
  public static void COpView_set_disp_points(global::Pellenex.Data.COpView* a0, int a1) { global::Native.Set((void*)a0, "COpView_disp_points", a1); }
  public static int COpView_force_points(global::Pellenex.Data.COpView* a0) { return global::Native.Get<int>((void*)a0, "COpView_force_points"); }
  public static void COpView_set_force_points(global::Pellenex.Data.COpView* a0, int a1) { global::Native.Set((void*)a0, "COpView_force_points", a1); }
  public static void CEdgeLoad_destruct(global::Pellenex.Data.CEdgeLoad* a0) { }
  public static void COpView_set_num_format(global::Pellenex.Data.COpView* a0, global::Pellenex.Util.CNumFormat* a1) { global::Native.Set((void*)a0, "COpView_num_format", a1); }
  public static int COpView_size(global::Pellenex.Data.COpView* a0) { return global::Native.Get<int>((void*)a0, "COpView_size"); }
  public static global::Pellenex.Data.COpView.SOpData* COpView_op_data(global::Pellenex.Data.COpView* a0, int a1) { return (global::Pellenex.Data.COpView.SOpData*)global::Native.Ptr((void*)a0, "COpView_op_data", a1); }
  public static int CLoadBase_upcast_NamedEntity(global::Pellenex.Data.CLoadBase* a0) { return global::Native.Get<int>((void*)a0, "CLoadBase_upcast_NamedEntity"); }
  public static sbyte* NamedEntity_name(int a0) { return global::Native.Str(null, "NamedEntity_name", a0); }
  public static int COpView_upcast_NamedEntity(global::Pellenex.Data.COpView* a0) { return global::Native.Get<int>((void*)a0, "COpView_upcast_NamedEntity"); }
  public static int LoadPanel_upcast_NamedEntity(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<int>((void*)a0, "LoadPanel_upcast_NamedEntity"); }
  public static int LoadPanel_get_topo(global::Pellenex.Data.LoadPanel* a0) { return global::Native.Get<int>((void*)a0, "LoadPanel_get_topo"); }
}
}
namespace Pellenex.Data {
internal enum GridExpn {  }
}
namespace Pellenex.Data {
internal enum GridSpan {  }
}
namespace Pellenex.Data {
internal enum Level { kAbove, kBelow }
}
namespace Pellenex.Data {
internal unsafe partial struct LoadPanel {
}
}
namespace Pellenex.Data.section {
internal enum Property { ANGLE, AREA, C, E_Area, E_Iyy, E_Izz, E_J, E_Ky, E_Kz, E_Volume, IUU, IVV, IYY, IYZ, IZZ, J, KUU, KVV, KYY, KZZ, RY, RZ, SURFACE_AREA_PER_LENGTH, VOLUME_PER_LEN, ZPY, ZPZ, ZY, ZZ }
}
namespace Pellenex.Data {
internal enum SpringType { AXIAL_SPRING_TYPE, COMPRESSION_SPRING_TYPE, CONNECTOR_SPRING_TYPE, FRICTION_SPRING, GAP, GENERAL, GSA_Tension, GSA_Torsional, ST_LOCKUP, ST_MATRIX }
}
namespace Pellenex.Data {
internal unsafe partial struct WrapTitles {
  public static int getJobNumber(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "JobNumber"); }
  public static int getInitials(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "Initials"); }
  public static int getTitle(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "Title"); }
  public static int getSubTitle(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "SubTitle"); }
  public static int getCalc(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "Calc"); }
  public static int getNotes(global::Pellenex.Data.CTitles* a0) { return global::Native.Get<int>((void*)a0, "Notes"); }
}
}
namespace Pellenex {
internal unsafe partial struct DataApi {
  public static void Destroy(global::Pellenex.DataApi* a0) { }
}
}
namespace Pellenex {
internal unsafe partial struct DiagramSpecification {
}
}
namespace Pellenex {
internal enum Dimension { ACCELERATION, ANGLE_OR_GRID_STORY_ELEVATIONS_BASE, ENERGY, FORCE, LENGTH, LENGTH_SECTIONS_OR_GRID_STORY_ELEVATIONS_OR_PT_FORCE_SHAPES, MASS, PRESSURE_OR_GRID_SURFACE_FACE_PRESSURE, SMALL, STRAIN, TEMPERATURE, TIME, TIME_LARGE_OR_SURFACE_AND_BEAM_OUTPUT_SUBSET_RESULT_TIME, TIME_SMALL_OR_SOLVER_OR_SPEC_FILE_UNIT, VELOCITY }
}
namespace Pellenex {
internal enum Direction { B, X, XX, Y, YY, Z, ZZ }
}
namespace Pellenex {
internal enum ElementType {  }
}
namespace Pellenex.Geometry {
internal unsafe partial struct CVector2d {
  public double GetX() { return global::Native.Get<double>(global::Native.Addr(ref this), "X"); }
  public double GetY() { return global::Native.Get<double>(global::Native.Addr(ref this), "Y"); }
}
}
namespace Pellenex.Geometry {
internal unsafe partial struct CVector3d {
  public double GetX() { return global::Native.Get<double>(global::Native.Addr(ref this), "X"); }
  public void SetX(double a0) { global::Native.Set(global::Native.Addr(ref this), "X", a0); }
  public double GetY() { return global::Native.Get<double>(global::Native.Addr(ref this), "Y"); }
  public void SetY(double a0) { global::Native.Set(global::Native.Addr(ref this), "Y", a0); }
  public double GetZ() { return global::Native.Get<double>(global::Native.Addr(ref this), "Z"); }
  public void SetZ(double a0) { global::Native.Set(global::Native.Addr(ref this), "Z", a0); }
}
}
namespace Pellenex.Geometry {
internal unsafe partial struct Utilities {
  public static int getName(global::Pellenex.Data.Design.CMatTimber* a0) { return global::Native.Get<int>((void*)a0, "Name"); }
  public static int getName(global::Pellenex.Data.Design.CMatSteel* a0) { return global::Native.Get<int>((void*)a0, "Name"); }
}
}
namespace Pellenex {
internal unsafe partial struct GraphicDrawResult {
  public void ScalarDeletingDestructor(uint a0) { }
}
}
namespace Pellenex {
internal unsafe partial struct GraphicSpecification {
}
}
namespace Pellenex.GsaAnalysisManager {
internal unsafe partial struct CStartupController {
}
}
namespace Pellenex.GwDat {
internal unsafe partial struct CStartupController {
}
}
namespace Pellenex {
internal unsafe partial struct Line {
}
}
namespace Pellenex {
internal enum LoadPos {  }
}
namespace Pellenex {
internal enum MatType {  }
}
namespace Pellenex {
internal unsafe partial struct Member {
internal enum AnalysisOrder {  }
}
}
namespace Pellenex {
internal enum MembType {  }
}
namespace Pellenex {
internal enum MeshMode2d {  }
}
namespace Pellenex {
internal enum ModStress {  }
}
namespace Pellenex {
internal unsafe partial struct NamedEntity {
  public global::ATL.AtlBlock8* GetName() { return (global::ATL.AtlBlock8*)global::Native.Ptr(global::Native.Addr(ref this), "Name"); }
  public void Destruct() { }
  public void Destroy() { }
  public static void set_Colour(global::Pellenex.NamedEntity* a0, uint a1) { global::Native.Set((void*)a0, "Colour", a1); }
  public static int Name(global::Pellenex.NamedEntity* a0) { return global::Native.Get<int>((void*)a0, "Name"); }
}
}
namespace Pellenex {
internal enum Prop3dType {  }
}
namespace Pellenex {
internal enum RefPt { BOTTOM_CENTRE, BOTTOM_LEFT, BOTTOM_RIGHT, CENTRE, CENTROID, LEFT_CENTRE, RIGHT_CENTRE, TOP_CENTRE, TOP_LEFT, TOP_RIGHT }
}
namespace Pellenex.Results {
internal enum DataReference { ASSEMBLY_DISPLACEMENT, ASSEMBLY_FORCE }
}
namespace Pellenex {
internal enum SelType { Assembly, Case, Element, Member, Node, Undefined }
}
namespace Pellenex {
internal unsafe partial struct Triangle {
}
}
namespace Pellenex.Util {
internal unsafe partial struct CNumFormat {
}
}
namespace Pellenex.Util {
internal enum NumFormat {  }
}
namespace Pellenex {
internal unsafe partial struct Vbool6 {
  public void SetValue(int a0, bool a1) { global::Native.Set(global::Native.Addr(ref this), "Value", a1, a0); }
  public bool GetValue(int a0) { return global::Native.Get<bool>(global::Native.Addr(ref this), "Value", a0); }
}
}
internal unsafe partial struct pf {
}
internal unsafe partial struct pg {
}
internal unsafe partial struct ph {
}
internal unsafe partial struct pi {
}
internal unsafe partial struct pj {
}
internal unsafe partial struct pk {
}
internal unsafe partial struct pl {
}
internal unsafe partial struct po {
}
internal unsafe partial struct pp {
}
internal unsafe partial struct pq {
}
internal unsafe partial struct pr {
}
internal enum Progress { Stopped }
internal unsafe partial struct ps {
}
internal unsafe partial struct pt {
}
internal unsafe partial struct pu {
}
internal unsafe partial struct pv {
}
internal unsafe partial struct pw {
}
internal unsafe partial struct px {
}
internal unsafe partial struct pz {
}
namespace StandardLibrary {
internal unsafe partial struct NativeLineCollection {
}
}
internal unsafe partial struct ThisModule {
}
internal unsafe partial struct tk {
}
internal unsafe partial struct to {
}
internal unsafe partial struct tp {
}
internal unsafe partial struct tq {
}
internal unsafe partial struct tr {
}
internal unsafe partial struct tt {
}
internal unsafe partial struct tu {
}
internal unsafe partial struct tv {
}
internal unsafe partial struct tw {
}
internal unsafe partial struct tx {
}
internal unsafe partial struct ty {
}
internal unsafe partial struct tz {
}
internal unsafe partial struct ua {
}
internal unsafe partial struct ub {
}
internal unsafe partial struct uc {
}
internal unsafe partial struct ud {
}
internal unsafe partial struct wf {
}
internal unsafe partial struct wg {
}
internal unsafe partial struct wk {
}
internal unsafe partial struct wq {
}
internal unsafe partial struct wu {
}
internal unsafe partial struct ww {
}
internal unsafe partial struct xg {
}
internal unsafe partial struct xi {
}
internal unsafe partial struct xm {
}
internal unsafe partial struct xo {
}
internal unsafe partial struct xq {
}
internal unsafe partial struct xs {
}
internal unsafe partial struct xu {
}
internal unsafe partial struct xw {
}
internal unsafe partial struct ya {
}
internal unsafe partial struct yc {
}
internal unsafe partial struct ye {
}
internal unsafe partial struct yg {
}
internal unsafe partial struct yi {
}
internal unsafe partial struct yj {
}
internal unsafe partial struct yk {
}
internal unsafe partial struct yl {
}
internal unsafe partial struct ym {
}
internal unsafe partial struct yo {
}
internal unsafe partial struct yq {
}
internal unsafe partial struct ys {
}
internal unsafe partial struct yu {
}
internal unsafe partial struct yw {
}
internal unsafe partial struct za {
}
internal unsafe partial struct zc {
}
internal unsafe partial struct ze {
}
internal unsafe partial struct zh {
}
internal unsafe partial struct zj {
}
internal unsafe partial struct zl {
}
internal unsafe partial struct zn {
}
internal unsafe partial struct zp {
}
internal unsafe partial struct zr {
}
internal unsafe partial struct zt {
}
internal unsafe partial struct zv {
}
internal unsafe partial struct zw {
}
