// Stand-in for the native analysis engine's memory, shared by the generated native stand-ins in
// this folder: it keeps every value set on a native object, keyed by the object's address, the
// member name and its index arguments, so that what the API sets reads back. It computes nothing.
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

internal static unsafe class Native
{
  private const int BlockSize = 4096;
  private static readonly Dictionary<string, object> s_values = new Dictionary<string, object>();
  private static readonly ConditionalWeakTable<object, object> s_ids = new ConditionalWeakTable<object, object>();

  public static void* Addr<T>(ref T self) where T : unmanaged
  {
    fixed (T* p = &self) return p;
  }

  public static void* Obj(object self) => (void*)(IntPtr)s_ids.GetValue(self, o => (IntPtr)New());

  public static void* New() => (void*)Marshal.AllocHGlobal(BlockSize).Fill();

  private static IntPtr Fill(this IntPtr p)
  {
    for (int i = 0; i < BlockSize; i++) ((byte*)p)[i] = 0;
    return p;
  }

  private static string Key(void* id, string key, object[] index) =>
    ((long)id).ToString() + "|" + key + "|" + string.Join(",", index);

  public static T Get<T>(void* id, string key, params object[] index)
  {
    if (!s_values.TryGetValue(Key(id, key, index), out object v) || v == null) return default(T);
    if (v is T t) return t;
    if (v is IntPtr block && typeof(T).IsPrimitive) return (T)Marshal.PtrToStructure(block, typeof(T));
    if (typeof(T).IsEnum) return (T)Enum.ToObject(typeof(T), System.Convert.ToInt64(v));
    if (v is Enum) v = System.Convert.ToInt64(v);
    if (v is IConvertible) return (T)System.Convert.ChangeType(v, typeof(T));
    return default(T);
  }

  // A value set where a pointer member was read goes into that member's memory, so the pointer sees it;
  // an enum is kept as its number, as native memory holds it.
  public static void Set(void* id, string key, object value, params object[] index)
  {
    string k = Key(id, key, index);
    if (value is Enum) value = System.Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()));
    if (value != null && value.GetType().IsPrimitive && s_values.TryGetValue(k, out object v) && v is IntPtr block)
      Marshal.StructureToPtr(value, block, false);
    else
      s_values[k] = value;
  }

  public static void Set(void* id, string key, void* value, params object[] index) =>
    s_values[Key(id, key, index)] = (IntPtr)value;

  public static void Set(void* id, string key, sbyte* value, params object[] index) =>
    s_values[Key(id, key, index)] = value == null ? null : new string(value);

  public static void Set(void* id, string key, char* value, params object[] index) =>
    s_values[Key(id, key, index)] = value == null ? null : new string(value);

  // A pointer member gives the same block of native memory each time it is read.
  public static void* Ptr(void* id, string key, params object[] index)
  {
    string k = Key(id, key, index);
    if (s_values.TryGetValue(k, out object v) && v is IntPtr p) return (void*)p;
    void* block = New();
    if (v != null && v.GetType().IsPrimitive) Marshal.StructureToPtr(v, (IntPtr)block, false);
    s_values[k] = (IntPtr)block;
    return block;
  }

  private static readonly Dictionary<string, IntPtr> s_strings = new Dictionary<string, IntPtr>();

  public static sbyte* Str(void* id, string key, params object[] index)
  {
    string s = Get<string>(id, key, index) ?? "";
    if (!s_strings.TryGetValue("a" + s, out IntPtr p)) s_strings["a" + s] = p = Marshal.StringToHGlobalAnsi(s);
    return (sbyte*)p;
  }

  public static char* WStr(void* id, string key, params object[] index)
  {
    string s = Get<string>(id, key, index) ?? "";
    if (!s_strings.TryGetValue("w" + s, out IntPtr p)) s_strings["w" + s] = p = Marshal.StringToHGlobalUni(s);
    return (char*)p;
  }
}
