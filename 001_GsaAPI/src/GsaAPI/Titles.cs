/*
 * Read-only view of the native project title fields. Each property asks the native titles helper
 * for one text field, converts it to a C string and copies it into a new managed string.
 * GC.KeepAlive(this) then keeps the wrapper alive until the copy is done. No setters exist, so the
 * text cannot be changed from here.
 */
using System;
using msclr;

namespace GsaAPI
{
  /// <summary>
  /// Wraps the Gsa data titles and provides all associated methods.
  /// </summary>
  public unsafe class Titles : TitlesBase
  {
    #region Internal Constructors

    /// <summary>
    /// The owner decides whether disposing this wrapper frees the native titles.
    /// </summary>
    internal Titles(Pellenex.Data.CTitles* titles, Object owner) : base(titles, owner) { }

    #endregion

    #region Public Properties

    /// <summary>
    /// Gets the job number.
    /// </summary>
    /// <value>
    /// The job number.
    /// </value>
    public String JobNumber
    {
      // A new managed string is built on each read, so repeated reads return separate copies.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getJobNumber(Wrapped()))); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets the intials.
    /// </summary>
    /// <value>
    /// The intials.
    /// </value>
    public String Initials
    {
      // Copies the native initials into a new managed string.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getInitials(Wrapped()))); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets the title.
    /// </summary>
    /// <value>
    /// The title.
    /// </value>
    public String Title
    {
      // The main title is copied the same way as the other fields.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getTitle(Wrapped()))); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets the sub title.
    /// </summary>
    /// <value>
    /// The sub title.
    /// </value>
    public String SubTitle
    {
      // Copies the native subtitle field.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getSubTitle(Wrapped()))); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets the calculation.
    /// </summary>
    /// <value>
    /// The calculation.
    /// </value>
    public String Calculation
    {
      // Reads the native field returned by getCalc.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getCalc(Wrapped()))); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Gets the notes.
    /// </summary>
    /// <value>
    /// The notes.
    /// </value>
    public String Notes
    {
      // Copies the native notes text into a managed string.
      get { String value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Data.WrapTitles.getNotes(Wrapped()))); GC.KeepAlive(this);return value; }
    }
    #endregion
  }
}
