using System;
using Pellenex.Data;

namespace GsaAPI
{
  /// <summary>
  /// Read-only view of the job title fields; each getter copies the native string into a new
  /// managed String.
  /// </summary>
  public class Titles : TitlesBase
  {
    internal unsafe Titles(CTitles* titles, Object owner) : base(titles, owner) { }

    /// <summary>Job number</summary>
    public unsafe String JobNumber { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_JobNumber_get(Wrapped()))); GC.KeepAlive(this); return val; } }

    /// <summary>Initials</summary>
    public unsafe String Initials { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_Initials_get(Wrapped()))); GC.KeepAlive(this); return val; } }

    /// <summary>Title</summary>
    public unsafe String Title { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_Title_get(Wrapped()))); GC.KeepAlive(this); return val; } }

    /// <summary>Sub title</summary>
    public unsafe String SubTitle { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_SubTitle_get(Wrapped()))); GC.KeepAlive(this); return val; } }

    /// <summary>Calculation</summary>
    public unsafe String Calculation { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_Calculation_get(Wrapped()))); GC.KeepAlive(this); return val; } }

    /// <summary>Notes</summary>
    public unsafe String Notes { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_Data_CTitles_Notes_get(Wrapped()))); GC.KeepAlive(this); return val; } }
  }
}
