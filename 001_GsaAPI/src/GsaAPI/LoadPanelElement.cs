/*
 * Exposes a native load panel's name, colour, property and group references, orientation angle,
 * dummy flag and node topology as properties over the wrapped pointer. The name is reached by
 * upcasting to a NamedEntity. The colour is converted by Convert.ColourRGBToCOLORREF and then
 * written through a NamedEntity pointer. The colour, property, group and orientation setters call
 * CheckEditability before writing. The internal constructor wraps an existing pointer together
 * with its owner.
 */
using System;

namespace GsaAPI
{
	/// <summary>
	/// This class defines the Building_panel_element entity. A load panel element can be provided 
	/// with a colour, referenced by its effective panel property or its load group, and assigned 
	/// an element orientation angle. Furthermore, it can be flagged as a dummy element.
	/// </summary>
	public unsafe class LoadPanelElement : NativeLoadPanel
	{

		/// <summary>
		/// Empty constructor. This constructor will create a Load Panel Element object 
		/// that has all of its properties set to default values. 
		/// </summary>
		public LoadPanelElement()
		{

		}


		// ---------------------------------------------------------------
		// Internals
		// ---------------------------------------------------------------
		internal LoadPanelElement(
			Pellenex.Data.LoadPanel* load_panel_element,
			object owner)
			: base(load_panel_element, owner)
		{
		}

		/// <summary>
		///   Load Name of the Load Panel.
		/// </summary>
		public string Name
		{
			get
			{
				string returnValue;
				// The name is copied into a new managed string and has no setter here.
				returnValue = new String(Pellenex.Data.ExportWrapper.NamedEntity_name(Pellenex.Data.ExportWrapper.LoadPanel_upcast_NamedEntity(this.Wrapped())));
				GC.KeepAlive(this);
				return returnValue;
			}
		}

		/// <summary>
		///   Representative colour
		/// </summary>
		public System.ValueType Colour
		{
			// Colour is write-only; with no getter, the current colour can't be read back through
			// this class.
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.LoadPanel* pWrapped = this.Wrapped();
				// The boxed colour value is converted to an unsigned integer by
				// Convert.ColourRGBToCOLORREF before it is handed to the native colour setter.
				uint l_colour = Convert.ColourRGBToCOLORREF(value);
				Pellenex.Data.ExportWrapper.NamedEntity_set_colour((Pellenex.NamedEntity*)pWrapped, l_colour);
				return;
			}
		}

		/// <summary>
		///   Representative property
		/// </summary>
		public System.Int32 Property
		{
			get
			{
				// Returns the property reference number as the native panel stores it; the
				// property itself is not looked up.
				System.Int32 returnValue = Pellenex.Data.ExportWrapper.LoadPanel_prop_ref(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.LoadPanel_set_prop_ref(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   Representative group
		/// </summary>
		public System.Int32 Group
		{
			get
			{
				System.Int32 returnValue = Pellenex.Data.ExportWrapper.LoadPanel_grp_ref(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.LoadPanel_set_grp_ref(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   Orientation angle 
		/// </summary>
		public double OrientationAngle
		{
			get
			{
				double returnValue = Pellenex.Data.ExportWrapper.LoadPanel_orient_angle(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				if (this!= null)
				{
					this.CheckEditability();
				}

				Pellenex.Data.ExportWrapper.LoadPanel_set_orient_angle(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   <para>
		///   Dummy. True if dummy, false otherwise
		///   </para>
		/// </summary>
		public System.Boolean IsDummy
		{
			get
			{
				System.Boolean returnValue = Pellenex.Data.ExportWrapper.LoadPanel_dummy(this.Wrapped());
				GC.KeepAlive(this);
				return returnValue;
			}
			set
			{
				Pellenex.Data.ExportWrapper.LoadPanel_set_dummy(this.Wrapped(), value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		///   <para>
		///   Topology
		///   </para>
		/// The indices of the nodes defining the load panel element.
		/// </summary>
		public System.Collections.ObjectModel.ReadOnlyCollection<System.Int32> Topology
		{
			get
			{
				// ConvertCArray turns the native node array into a ReadOnlyCollection, so callers
				// can read the node indices but can't change the panel's topology through it.
				System.Collections.ObjectModel.ReadOnlyCollection<System.Int32> returnValue = ContainerHelper.ConvertCArray(Pellenex.Data.ExportWrapper.LoadPanel_get_topo(this.Wrapped()));
				GC.KeepAlive(this);
				return returnValue;
			}
		}

	}
}
