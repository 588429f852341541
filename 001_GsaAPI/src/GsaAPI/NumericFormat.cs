/*
 * Configures how result numbers are displayed by reading and writing the fields of a native number
 * format: the format type, decimal places, significant figures for engineering and scientific
 * notation, and the value below which numbers show as zero. The public constructor sets the type,
 * a limiting value of 1e-12, and one precision field chosen by the type. Instances returned by
 * OutputSpecification.NumericFormat wrap the pointer that COpView_num_format returns, with the
 * specification as owner. The format, precision and limiting-value setters check editability only
 * when the owner is a SidAblility.
 */
using System;


// -------------------------------------------------------------------
// Class definition
// -------------------------------------------------------------------

namespace GsaAPI
{
	/// <summary>
	/// This class encapsulates setting up the display format of numbers for output 
	/// of results. There are three options for the actual number format: 
	/// <para>
	/// 1. fixed/floating point, 
	/// </para>
	/// 
	/// <para>
	/// 2. engineering notation, and 
	/// </para>
	/// 
	/// <para>
	/// 3. scientific notation. 
	/// </para>
	/// 
	/// Precision of the actual numbers is controlled with three parameters: 
	/// <para>
	/// 1. number of decimal places for fixed/floating point format, 
	/// </para>
	/// <para>
	/// 2. number of significant figures for engineering notation 
	/// </para>
	/// <para>
	/// 3. number of significant figures for scientific notation. 
	/// </para>
	/// 
	/// The limiting value below which number is to be represented as zero must also be specified.
	/// </summary>
	public unsafe class NumericFormat : NativeNumFormat
	{
		// ---------------------------------------------------------------
		// Local method definitions
		// ---------------------------------------------------------------
		/// <summary>
		/// Creates number format class with specified format
		/// </summary>
		public NumericFormat(NumberType type, int precision)
		{
			// If any native call below throws, the release flag makes the finally block dispose
			// this instance before the exception propagates.
			bool release = false;

			try
			{
				Pellenex.Data.ExportWrapper.CNumFormat_set_num_format(this.Wrapped(), (Pellenex.Util.NumFormat)type);
				// New formats always start with a zero limit of 1e-12, whatever type or precision
				// was passed.
				Pellenex.Data.ExportWrapper.CNumFormat_set_limiting_val(this.Wrapped(), 1e-12);
				switch((NumberType)type)
				{
					// The precision argument goes into one field only: decimal places for any type
					// other than Engineering or Scientific. For example, new
					// NumericFormat(NumberType.Scientific, 4) sets four scientific significant
					// figures and leaves decimal places and engineering figures untouched.
					default:
						Pellenex.Data.ExportWrapper.CNumFormat_set_decimal_precision(this.Wrapped(), precision, false);
						break;
					case NumberType.Engineering:
						Pellenex.Data.ExportWrapper.CNumFormat_set_eng_sig_fig(this.Wrapped(), precision);
						break;
					case NumberType.Scientific:
						Pellenex.Data.ExportWrapper.CNumFormat_set_sci_sig_fig(this.Wrapped(), precision);
						break;
				}
				GC.KeepAlive(this);
			}
			catch
			{
				release = true;
				throw;
			}
			finally
			{
				if (release)
				{
					this.Dispose(true);
				}
			}
		}


		//constructors
		internal NumericFormat(Pellenex.Util.CNumFormat* numericFormat, object owner)
			: base(numericFormat, owner)
		{
		}

		/// <summary>
		///   Numerical Format type.
		/// </summary>
		public NumberType Format
		{
			get
			{
				// The native format code is cast straight to NumberType, so the two enumerations
				// must share numeric values.
				NumberType returnValue = (NumberType)Pellenex.Data.ExportWrapper.CNumFormat_num_format(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			// The is test is false for a null owner or for one that is not a SidAblility, so a
			// standalone format is written without any editability check.
			set
			{
				// Check that the owner is not null
				if (this.Owner() is SidAblility)
				{
					SidAblility checkEditable = (SidAblility)Owner();
					checkEditable.CheckEditability();
				}
				Pellenex.Data.ExportWrapper.CNumFormat_set_num_format(this.Wrapped(), (Pellenex.Util.NumFormat)value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   <para>
		///     Engineering Significant Figures.
		///   </para>
		///
		///   <para>
		///     The number of significant figures used to represent the number
		///     when the format type is Engineering.
		///   </para>
		/// </summary>
		public int EngineeringSignificantFigures
		{
			get
			{
				// The stored count is returned whatever the current Format is.
				int returnValue = Pellenex.Data.ExportWrapper.CNumFormat_get_eng_sig_fig(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				// Check that the owner is not null
				if (this.Owner() is SidAblility)
				{
					SidAblility checkEditable = (SidAblility)Owner();
					checkEditable.CheckEditability();
				}
				Pellenex.Data.ExportWrapper.CNumFormat_set_eng_sig_fig(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Number of decimal places.
		/// </summary>
		public int DecimalPlaces
		{
			get
			{
				int returnValue = Pellenex.Data.ExportWrapper.CNumFormat_get_decimal_precision(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				// Check that the owner is not null
				if (this.Owner() is SidAblility)
				{
					SidAblility checkEditable = (SidAblility)Owner();
					checkEditable.CheckEditability();
				}
				// The third argument is always false from this wrapper, matching the call in the
				// constructor.
				Pellenex.Data.ExportWrapper.CNumFormat_set_decimal_precision(this.Wrapped(), value, false);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   <para>
		///     Scientific significant figures.
		///   </para>
		///
		///   <para>
		///        Number of significant figures used to represent a number
		///        when the number format type is Scientific.
		///   </para>
		/// </summary>
		public int ScientificSignificantFigures
		{
			get
			{
				int returnValue = Pellenex.Data.ExportWrapper.CNumFormat_get_sci_sig_fig(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				// Check that the owner is not null
				if (this.Owner() is SidAblility)
				{
					SidAblility checkEditable = (SidAblility)Owner();
					checkEditable.CheckEditability();
				}
				Pellenex.Data.ExportWrapper.CNumFormat_set_sci_sig_fig(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   <para>
		///     Limit below which all numbers will be zero.
		///   </para>
		///
		///   <para>
		///     The actual number may be small, so set this to a small number to
		///     make sure that numbers smaller than this will be displayed as
		///     zero.
		///   </para>
		///
		///   <para>
		///     WARNING: Do not mix up this value with the chosen precision.
		///   </para>
		/// </summary>
		public double LimitingValueBelowWhichNumberIsZero
		{
			get
			{
				double returnValue = Pellenex.Data.ExportWrapper.CNumFormat_get_limiting_val(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				// Check that the owner is not null
				if (this.Owner() is SidAblility)
				{
					SidAblility checkEditable = (SidAblility)Owner();
					checkEditable.CheckEditability();
				}
				Pellenex.Data.ExportWrapper.CNumFormat_set_limiting_val(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}	
	}
}
