/*
 * Exposes a native edge load's case, axis property slot, direction, name, loaded edge and the
 * pressure at each end through properties that call ExportWrapper functions on the wrapped
 * pointer. Load-base fields are reached by reinterpreting the CEdgeLoad pointer as a CLoadBase
 * pointer, and the name by upcasting that to a NamedEntity. Each setter calls CheckEditability
 * before writing. The two-pressure constructor writes both end values and disposes the new object
 * if either write throws. The internal constructor wraps an existing pointer together with the
 * object that owns it.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// This class defines linear pressure load to be applied over an edge of an element 
	/// or panel, or directly in global X, Y or Z direction. The linear 
	/// pressure load is also defined by its load case and a reference to the edge that is 
	/// being loaded.
	/// </summary>
	public unsafe class EdgeLoad : NativeEdgeLoad
	{
		/// <summary>
		/// This constructor defines Edge Load class with pressures applied at both edge ends
		/// </summary>
		public EdgeLoad(double pressureAtEnd1, double pressureAtEnd2)
		{
			// The release flag is set only in the catch block, so the finally block disposes the
			// native load only when a write failed; the original exception is still rethrown.
			bool release = false;

			try
			{
				// Index 0 is end 1 and index 1 is end 2, the same indices ValueAtEnd1 and
				// ValueAtEnd2 use.
				Pellenex.Data.ExportWrapper.CEdgeLoad_set_uni_val(this.Wrapped(), 0, pressureAtEnd1);
				Pellenex.Data.ExportWrapper.CEdgeLoad_set_uni_val(this.Wrapped(), 1, pressureAtEnd2);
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
					// Dispose(true) goes straight to ReleaseNative without suppressing
					// finalization; the finalizer's later ReleaseNative finds the pointer already
					// null and does nothing.
					this.Dispose(true);
				}
			}
		}

		/// <summary>
		///   Empty constructor. Creates an Edge Load with default values.
		/// </summary>
		public EdgeLoad() : base()
		{
			// Nothing to do
		}

		// ---------------------------------------------------------------
		// Internals
		// ---------------------------------------------------------------
		internal EdgeLoad(
			Pellenex.Data.CEdgeLoad * edgeLoad,
			object owner)
			: base(edgeLoad, owner)
		{
		}

		/// <summary>
		///   Load case of the Edge Load.
		/// </summary>
		public int Case
		{
			get 
			{
				// The CEdgeLoad pointer is cast to CLoadBase* so the shared load-base accessors
				// can read the load case number.
				int returnValue = Pellenex.Data.ExportWrapper.CLoadBase_case((Pellenex.Data.CLoadBase*)this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set 
			{
				if (this!= null)
				{
					// CheckEditability runs before the native write, so if it throws, the case is
					// left unchanged.
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.CLoadBase_set_case_int((Pellenex.Data.CLoadBase*)this.Wrapped(),(value));
				GC.KeepAlive(this);
			}
		}


		/// <summary>
		/// Axis_Prop of the Edge Load
		/// </summary>
		public int AxisProperty
		{
			get
			{
				int returnValue;
				// Integer property slot 11 of the load base backs AxisProperty, and the setter
				// writes the same slot.
				returnValue = Pellenex.Data.ExportWrapper.CLoadBase_int_prop((Pellenex.Data.CLoadBase*)this.Wrapped(), 11);
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.CLoadBase_set_int_prop((Pellenex.Data.CLoadBase*)this.Wrapped(), 11, value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Direction from X, Y or Z being used. Direction can only be set to X, Y or Z direction
		/// </summary>
		public Direction Direction
		{
			get
			{
				Pellenex.Direction directionReturnValue;
				directionReturnValue = Pellenex.Data.ExportWrapper.CLoadBase_direction((Pellenex.Data.CLoadBase*)this.Wrapped());
				GC.KeepAlive(this);
				return (GsaAPI.Direction)directionReturnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}
				// Only X, Y and Z reach the native setter; any other Direction throws
				// ArgumentException after the editability check and leaves the stored direction as
				// it was.
				switch(value)
				{
					case GsaAPI.Direction.X:
					case GsaAPI.Direction.Y:
					case GsaAPI.Direction.Z:
						Pellenex.Data.ExportWrapper.CLoadBase_set_direction((Pellenex.Data.CLoadBase*)this.Wrapped(), (Pellenex.Direction)value);
						GC.KeepAlive(this);
						break;
					default:
						throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
				}
			}
		}

		/// <summary>
		///   Name of the Edge Load.
		/// </summary>
		public string Name
		{
			get
			{
				string returnValue;
				// The native name is copied into a new managed string, and there is no setter, so
				// the name can't be changed through this class.
				returnValue = new String(Pellenex.Data.ExportWrapper.NamedEntity_name(Pellenex.Data.ExportWrapper.CLoadBase_upcast_NamedEntity((Pellenex.Data.CLoadBase*)this.Wrapped())));
				GC.KeepAlive(this);
				return returnValue;
			}
		}

		/// <summary>
		/// Edge to which edge load is applied to
		/// </summary>
		public int Edge
		{
			get
			{
				int returnValue;
				returnValue = Pellenex.Data.ExportWrapper.CEdgeLoad_edge(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				// The edge number is written as given, with no range check against the element's
				// edges.
				Pellenex.Data.ExportWrapper.CEdgeLoad_set_edge(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Value of pressure on that applied to element edge 
		/// </summary>
		public double ValueAtEnd1
		{
			get
			{
				double returnValue;
				returnValue = Pellenex.Data.ExportWrapper.CEdgeLoad_uni_val(this.Wrapped(), 0);
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.CEdgeLoad_set_uni_val(this.Wrapped(), 0, value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Value of pressure on that applied to element edge 
		/// </summary>
		public double ValueAtEnd2
		{
			get
			{
				double returnValue;
				returnValue = Pellenex.Data.ExportWrapper.CEdgeLoad_uni_val(this.Wrapped(), 1);
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				Pellenex.Data.ExportWrapper.CEdgeLoad_set_uni_val(this.Wrapped(), 1, value);
				GC.KeepAlive(this);
			}
		}
	}
}
