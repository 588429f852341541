/*
 * Wraps a native output view that controls how analysis results are written: layout flags, 1D
 * output point counts, 2D layer and averaging choices, axis, units, number format and the list of
 * output tables. Most properties are plain pairs of ExportWrapper getter and setter calls on the
 * view pointer. Units and NumericFormat return new wrappers around pointers the native view
 * returns, passing this specification as owner. Their setters hand another wrapper's pointer to
 * the native setter. OutputTables copies the table identifiers into a new managed list.
 */
using System;
using System.Collections.Generic;


// -------------------------------------------------------------------
// Class definition
// -------------------------------------------------------------------

namespace GsaAPI
{
	/// <summary>
	/// Core output specification view class
	/// </summary>
	public unsafe partial class OutputSpecification : NativeOpView
	{
		// ---------------------------------------------------------------
		// Local method definitions
		// ---------------------------------------------------------------
		/// <summary>
		/// Create output specification
		/// </summary>
		public OutputSpecification()
		{
			// The catch block marks the new view for release and rethrows, and the finally block
			// then disposes it, so a throw from either setter below doesn't leave a
			// half-initialised view.
			bool release = false;

			try
			{
				// A new specification starts with OmitSummary reading true, and with the
				// table_and_summary flag also set to true.
				Pellenex.Data.ExportWrapper.COpView_set_summary_off(this.Wrapped(), true);
				Pellenex.Data.ExportWrapper.COpView_set_table_and_summary(this.Wrapped(), true);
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

		/// <summary>
		/// Wraps an unmanaged output specification
		/// </summary>
		 internal OutputSpecification(
			Pellenex.Data.COpView * specification,
			object owner)
			: base(specification, owner)
		{
		}


		/// <summary>
		///   Output specification name.
		/// </summary>
		public string Name
		{
			get
			{
				string returnValue;
				// The name is copied into a new managed string, and there is no setter, so it is
				// read-only here.
				returnValue = new String(Pellenex.Data.ExportWrapper.NamedEntity_name(Pellenex.Data.ExportWrapper.COpView_upcast_NamedEntity(this.Wrapped())));
				GC.KeepAlive(this);
				return returnValue;
			}
		}


		/// <summary>
		///   Output by case.
		/// </summary>
		public bool ByCase
		{
			get
			{
				// ByCase, ByGroup and ByProperty are separate native flags, and setting one here
				// does not touch the others.
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_by_case(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_by_case(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Output by group.
		/// </summary>
		public bool ByGroup
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_by_group(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_by_group(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Output per property.
		/// </summary>
		public bool ByProperty
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_by_property(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_by_property(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Do not include notes.
		/// </summary>
		public bool OmitNotes
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_omit_notes(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_omit_notes(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///  Hide results in spreadsheet tables.
		/// </summary>
		public bool OmitTable
		{
			get
			{
				// OmitTable maps to the native table_off flag, so true means the spreadsheet
				// tables are switched off.
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_is_table_off(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_table_off(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Do not output the SUMMARY_RESULTS text file.
		/// </summary>
		public bool OmitSummary
		{
			get
			{
				// The getter reads is_summary_off, the same flag that the constructor sets to
				// true.
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_is_summary_off(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_summary_off(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Turn automatic control of displacement (1D element) output points on/off
		/// </summary>
		public bool Element1DDisplacementAutoPoints
		{
			get
			{
				// The auto displacement and auto force flags are written independently of
				// NumberOfDisplacementPoints and NumberOfForcePoints; this wrapper does not
				// reconcile them.
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_is_auto_disp(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_auto_disp(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Turn automatic control of force (1D element) output points
		/// </summary>
		public bool Element1DForceAutoPoints
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_is_auto_force(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_auto_force(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///  Turns the "Detailed truss results" flag on/off.
		/// </summary>
		public bool IntermediateResultsOnTruss
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_detailed_truss_results(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_detailed_truss_results(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Whether or not to only output 2D element values at centre.
		/// </summary>
		public bool CentreValuesOnlyFor2DElements
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_centre_values(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_centre_values(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Turn 2D element result averaging on/off.
		/// </summary>
		public bool AverageValuesFor2DElements
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_element_averaging(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_element_averaging(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Include the element or other entity name in the output results.
		/// </summary>
		public bool IncludeEntityNamesInResults
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_include_name(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_include_name(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Output data with entity numbers at the head of each column.
		/// </summary>
		public bool DataIdsByNumber
		{
			get
			{
				// DataIdsByNumber and DataIdsByName map to two separate native flags,
				// with_message1_numbers and with_message1_names, and setting one does not clear
				// the other here.
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_with_message1_numbers(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_with_message1_numbers(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Output data with entity names at the head of each column.
		/// </summary>
		public bool DataIdsByName
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_with_message1_names(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_with_message1_names(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///  Calculate envelope based on the primary case or combination type only when considering a mixed case envelope.
		/// </summary>
		public bool EnvelopeSubjectOnly
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_envelope_subject_only(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_envelope_subject_only(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Output all primary fields on one line per entity row.
		/// </summary>
		public bool SingleRowPerEntity
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_one_row_entity(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_one_row_entity(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Fully populate all fields on duplicate output sheets.
		/// </summary>
		public bool FullyPopulateFields
		{
			get
			{
				bool returnValue = Pellenex.Data.ExportWrapper.COpView_repeat_columns(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_repeat_columns(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		///   Default units are used in output specifications.
		/// </summary>
		public UiUnits Units
		{
			get
			{

				// Each read builds a new UiUnits around the units pointer that the native view
				// returns, passing this specification as owner.
				return new UiUnits(Pellenex.Data.ExportWrapper.COpView_units(this.Wrapped()), this);
			}
			set
			{
				// The value's native units pointer is passed to COpView_set_units; a null value
				// throws NullReferenceException when Wrapped() is called on it.
				Pellenex.Data.ExportWrapper.COpView_set_units(this.Wrapped(), value.Wrapped());
				GC.KeepAlive(this);
			}
		}


		public StandardAxis Axis
		{
			get
			{
				// The native system type integer is cast straight to StandardAxis, so the enum
				// values must match the native codes.
				int returnValue = Pellenex.Data.ExportWrapper.COpView_sys_type(this.Wrapped());
				GC.KeepAlive(this);
				return (GsaAPI.StandardAxis)returnValue;
			}
			set
			{
				// The axis is stored first, and then the same value is passed to UpdateOpData.
				Pellenex.Data.ExportWrapper.COpView_set_sys_type(this.Wrapped(), (int)value);
				this.UpdateOpData(value);
			}
		}

		/// <summary>
		/// Choose which stress result layer to output when multiple stress layers
		/// are defined in the model.
		/// </summary>
		public Element2DLayer Element2DLayer
		{
			get
			{
				// The native layer enum is converted to Element2DLayer by its numeric value.
				Pellenex.Data.El2DLayer returnValue = Pellenex.Data.ExportWrapper.COpView_el_2d_layer(this.Wrapped());
				GC.KeepAlive(this);
				return (GsaAPI.Element2DLayer)returnValue;
			}
			set
			{
				// Any Element2DLayer value is cast to the native layer enum and written, with no
				// validation in this wrapper.
				Pellenex.Data.ExportWrapper.COpView_set_el_2d_layer(this.Wrapped(), (Pellenex.Data.El2DLayer)value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The number of output points along each member that should
		/// be interpolated to calculate displacements.
		/// </summary>
		public int NumberOfDisplacementPoints
		{
			get
			{
				// The count is passed through as stored, with no minimum or maximum enforced here,
				// and the setter likewise writes any integer.
				int returnValue = Pellenex.Data.ExportWrapper.COpView_disp_points(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_disp_points(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The number of output points along each member that should be
		/// interpolated to calculate forces and stresses.
		/// </summary>
		public int NumberOfForcePoints
		{
			get
			{
				int returnValue = Pellenex.Data.ExportWrapper.COpView_force_points(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.COpView_set_force_points(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   <para>
		///     The number format for display of analysis results.  This is analogous to the number format
		///     used throughout GSA (see File -> GSA Preferences -> Number Format).
		///   </para>
		/// </summary>
		public NumericFormat NumericFormat
		{
			get
			{
				// Each read builds a new NumericFormat around the format pointer that the native
				// view returns, with this specification stored as its owner, so setters on the
				// result write through that pointer.
				return new NumericFormat(Pellenex.Data.ExportWrapper.COpView_num_format(this.Wrapped()), this);
			}
			set
			{
				// The other format's native pointer is handed to COpView_set_num_format; a null
				// value throws NullReferenceException at value.Wrapped().
				Pellenex.Data.ExportWrapper.COpView_set_num_format(this.Wrapped(), value.Wrapped());
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// List of output tables
		/// Item type OutputTable
		/// </summary>
		public List<OutputTable> OutputTables
		{

			get
			{
				// The list capacity comes from COpView_size, and the loop asks for the size again
				// on every pass, so the count is read from the native view on each iteration.
				List<OutputTable>   list = new List<OutputTable>(Pellenex.Data.ExportWrapper.COpView_size(this.Wrapped()));
				for ( int i = 0; i < Pellenex.Data.ExportWrapper.COpView_size(this.Wrapped()) ; ++i )
				{
					Pellenex.Data.COpView.SOpData * storeit = Pellenex.Data.ExportWrapper.COpView_op_data(this.Wrapped(), i);
					// Each table's identifier is the first Int32 of its SOpData record, cast to
					// OutputTable. For example, with a size of 3, entries 0, 1 and 2 are read in
					// order and the list holds three tables.
					list.Add((OutputTable)((Int32*)storeit)[0]);
				}
				GC.KeepAlive(this);
				// The returned list is a new managed copy, so adding or removing items does not
				// change the native view.
				return list;
			}
		}

	}
}
