namespace GsaAPI
{
  /// <summary>
  /// A set of codes depicting the nature of an ApiException.
  /// </summary>
  public enum ApiExceptionCode
  {
    /// <summary>
    /// A generic failure has occurred.
    /// </summary>
    GS_EX_GENERIC = 0,
    /// <summary>
    /// A ".gwb" file could not be opened.
    /// </summary>
    GS_EX_NO_OPENFILE = 1,
    /// <summary>
    /// The file does not have the ".gwb" extension.
    /// </summary>
    GS_EX_INVALID_FILE_EXTENSION = 2,
    /// <summary>
    /// The type of a requested Node is unknown.
    /// </summary>
    GS_EX_UNSUPPORTED_NODE_TYPE = 3,
    /// <summary>
    /// A critical file required for correct functioning is missing.
    /// </summary>
    GS_EX_APPLICATION_AVF_MISSING = 4,
    /// <summary>
    /// A database file required for correct function is missing.
    /// </summary>
    GS_EX_SECTION_DB_MISSING = 5,
    /// <summary>
    /// A requIred Analysis Task type is not yEt supported. E.g. RESULT_ENVELOPE_TASK.
    /// </summary>
    GS_EX_UNSUPPORTED_ANALYSIS_TASK_TYPE = 6,
    /// <summary>
    /// The Analysis Task requested has not been created yet.
    /// </summary>
    GS_EX_ANALYSIS_TASK_DOESNT_EXIST = 7,
    /// <summary>
    /// The temporary API expiry date has been reached.
    /// </summary>
    GS_EX_API_EXPIRED = 8,
    /// <summary>
    /// Requested analysis task report index is invalid
    /// </summary>
    GS_EX_ANALYSIS_TASK_REPORT_DOESNT_EXIST = 9
  }
}
