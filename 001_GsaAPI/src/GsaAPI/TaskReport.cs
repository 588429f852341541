/*
 * Holds the outcome of a task as a log string and four read-only message lists. The fields are
 * internal and are exposed through getters that return them unchanged, so each stays null until
 * code in this assembly assigns it.
 */
using System.Collections.ObjectModel;

namespace GsaAPI
{
  /// <summary>
  /// Provide access to task reports
  /// </summary>
  public class TaskReport
  {
    /// <summary>
    /// Internal, so only this assembly can fill the report. The public getters below never copy or
    /// replace these values.
    /// </summary>
    internal string _log;
    internal ReadOnlyCollection<string> _notes;
    internal ReadOnlyCollection<string> _errors;
    internal ReadOnlyCollection<string> _severeWarnings;
    internal ReadOnlyCollection<string> _warnings;
 

    /// <summary>
    /// The full log for the task problem.
    /// </summary>
    public string Log { get { return _log; } }

    /// <summary>
    /// A list of notes for the task problem.
    /// </summary>
    public ReadOnlyCollection<string> Notes { get { return _notes; } }

    /// <summary>
    /// A list of warning messages for the task problem.  
    /// Information about the warning messages should be able to be found in 
    /// the GSA documentation.
    /// </summary>
    public ReadOnlyCollection<string> Warnings { get { return _warnings; } }

    /// <summary>
    /// A list of severe warning messages for the task problem.  
    /// Information about the severe warning messages should be able to be found in 
    /// the GSA documentation.
    /// </summary>
    public ReadOnlyCollection<string> SevereWarnings { get { return _severeWarnings; } }

    /// <summary>
    /// A list of error messages for the task problem.  
    /// Information about the error messages should be able to be found in 
    /// the GSA documentation.
    /// </summary>
    public ReadOnlyCollection<string> Errors { get { return _errors; } }
 
  }
}
