/*
 * Reads and writes the unit chosen for each physical quantity on a native unit set reached through
 * NativeUnitWrapper. Every property passes a fixed Pellenex.Dimension to CUnit_get_suffix or
 * CUnit_set_suffix and converts between the native integer and a public unit enum by a plain cast.
 * Most quantities map one to one. TimeShort refuses Year, while TimeMedium and TimeLong refuse
 * Millisecond and shift the native value by one in each direction. Instances come from the
 * internal constructor, which hands the native pointer and its owner to the base class, as
 * OutputSpecification.Units does.
 */
using System;


// -------------------------------------------------------------------
// Class definition
// -------------------------------------------------------------------

namespace GsaAPI
{
	public unsafe class UiUnits : NativeUnitWrapper
	{
		// ---------------------------------------------------------------
		// Local method definitions
		// ---------------------------------------------------------------
		// Constructors first
		internal UiUnits(Pellenex.Data.CUnit* axis, object owner) : base(axis, owner)
		{
		}


		// ---------------------------------------------------------------
		// Properties  declarations
		// ---------------------------------------------------------------
		/// <summary>
		///   Force Unit.
		/// </summary>
		public ForceUnit Force
		{
			get
			{
				// The suffix comes back as a native integer and is cast straight to ForceUnit, so
				// the enum's numeric values must line up with the native force codes; the same
				// holds for every plain property below.
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.FORCE);
				// GC.KeepAlive(this) keeps this wrapper from being collected until the native call
				// that used its pointer has returned; each accessor repeats it for the same
				// reason.
				GC.KeepAlive(this);
				return (ForceUnit)returnValue;
			}
			set
			{
				// There is no range check here: any ForceUnit value, including an integer outside
				// the enum's named members, is written to the native object as it stands.
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.FORCE, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Length Large Unit.
		/// </summary>
		public LengthUnit LengthLarge
		{
			get
			{
				// LengthLarge reads the native LENGTH dimension, while LengthSmall below uses
				// SMALL, though both share the LengthUnit enum.
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.LENGTH);
				GC.KeepAlive(this);
				return (LengthUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.LENGTH, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Length Small Unit.
		/// </summary>
		public LengthUnit LengthSmall
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.SMALL);
				GC.KeepAlive(this);
				return (LengthUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.SMALL, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Length Sections Unit.
		/// </summary>
		public LengthUnit LengthSections
		{
			get
			{
				// This reads and writes the native dimension
				// LENGTH_SECTIONS_OR_GRID_STORY_ELEVATIONS_OR_PT_FORCE_SHAPES, so any other code
				// using that dimension sees the same value.
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.LENGTH_SECTIONS_OR_GRID_STORY_ELEVATIONS_OR_PT_FORCE_SHAPES);
				GC.KeepAlive(this);
				return (LengthUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.LENGTH_SECTIONS_OR_GRID_STORY_ELEVATIONS_OR_PT_FORCE_SHAPES, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Mass Unit.
		/// </summary>
		public MassUnit Mass
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.MASS);
				GC.KeepAlive(this);
				return (MassUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.MASS, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Temperature Unit.
		/// </summary>
		public TemperatureUnit Temperature
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.TEMPERATURE);
				GC.KeepAlive(this);
				return (TemperatureUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.TEMPERATURE, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Time Short Unit.
		/// </summary>
		public TimeUnit TimeShort
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.TIME);
				GC.KeepAlive(this);
				return (TimeUnit)returnValue;
			}
			set
			{
				// Year is rejected with ArgumentException before anything reaches the native
				// object, so a failed set leaves the previous short time unit in place.
				if (value == TimeUnit.Year)
				{
					throw new ArgumentException("Invalid time unit. Year not allowed");
				}
				
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.TIME, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Time Medium Unit.
		/// </summary>
		public TimeUnit TimeMedium
		{
			get
			{
				// The medium-time dimension stores values one step below TimeUnit. A nonzero
				// native value n is returned as n + 1, so native 2 reads as (TimeUnit)3, while
				// native 0 is returned unchanged as (TimeUnit)0.
				TimeUnit returnValue = (TimeUnit)(Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(),
					Pellenex.Dimension.TIME_SMALL_OR_SOLVER_OR_SPEC_FILE_UNIT));

				if(returnValue != 0)
					returnValue = returnValue + 1;
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				// Millisecond is refused here with ArgumentException and nothing is written.
				if (value == TimeUnit.Millisecond)
				{
					throw new ArgumentException("Invalid time unit. Millisecond not allowed");
				}

				TimeUnit medium;
				
				// This reverses the getter's shift: (TimeUnit)3 is stored as 2, and a value whose
				// integer is 0 is stored as the integer of TimeUnit.Second instead of being
				// shifted to -1.
				if (value == 0)
					medium = TimeUnit.Second;
				else
					medium = (TimeUnit)(value - 1);

				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(),
					Pellenex.Dimension.TIME_SMALL_OR_SOLVER_OR_SPEC_FILE_UNIT, (int)medium);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Time Long Unit.
		/// </summary>
		public TimeUnit TimeLong
		{
			get
			{
				// TimeLong applies the same one-step offset as TimeMedium, on the dimension
				// TIME_LARGE_OR_SURFACE_AND_BEAM_OUTPUT_SUBSET_RESULT_TIME.
				TimeUnit returnValue = (TimeUnit)(Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.TIME_LARGE_OR_SURFACE_AND_BEAM_OUTPUT_SUBSET_RESULT_TIME));

				if ((int)returnValue != 0)
					returnValue = returnValue + 1;
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (value == TimeUnit.Millisecond)
				{
					throw new ArgumentException("Invalid time unit. Millisecond not allowed");
				}

				TimeUnit medium;
				
				// This uses the same mapping as the TimeMedium setter: nonzero values go down by
				// one, and zero becomes TimeUnit.Second.
				if ((int)value == 0)
					medium = TimeUnit.Second;
				else
					medium = (TimeUnit)((int)value - 1);

				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(),
					Pellenex.Dimension.TIME_LARGE_OR_SURFACE_AND_BEAM_OUTPUT_SUBSET_RESULT_TIME, (int)medium);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Strain Unit.
		/// </summary>
		public StrainUnit Strain
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.STRAIN);
				GC.KeepAlive(this);
				return (StrainUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.STRAIN, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Stress Unit.
		/// </summary>
		public StressUnit Stress
		{
			get
			{
				// Stress has no dimension of its own here; it shares the native
				// PRESSURE_OR_GRID_SURFACE_FACE_PRESSURE dimension.
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.PRESSURE_OR_GRID_SURFACE_FACE_PRESSURE);
				GC.KeepAlive(this);
				return (StressUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.PRESSURE_OR_GRID_SURFACE_FACE_PRESSURE, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Velocity Unit.
		/// </summary>
		public VelocityUnit Velocity
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.VELOCITY);
				GC.KeepAlive(this);
				return (VelocityUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.VELOCITY, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Acceleration Unit.
		/// </summary>
		public AccelerationUnit Acceleration
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.ACCELERATION);
				GC.KeepAlive(this);
				return (AccelerationUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.ACCELERATION, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Energy Unit.
		/// </summary>
		public EnergyUnit Energy
		{
			get
			{
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.ENERGY);
				GC.KeepAlive(this);
				return (EnergyUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.ENERGY, (int)value);
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		///   Angle Unit.
		/// </summary>
		public AngleUnit Angle
		{
			get
			{
				// Angle uses ANGLE_OR_GRID_STORY_ELEVATIONS_BASE, whose name also covers the grid
				// storey elevations base.
				int returnValue = (int)Pellenex.Data.ExportWrapper.CUnit_get_suffix(this.Wrapped(), Pellenex.Dimension.ANGLE_OR_GRID_STORY_ELEVATIONS_BASE);
				GC.KeepAlive(this);
				return (AngleUnit)returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.CUnit_set_suffix(this.Wrapped(), Pellenex.Dimension.ANGLE_OR_GRID_STORY_ELEVATIONS_BASE, (int)value);
				GC.KeepAlive(this);
			}
		}
	}
}
