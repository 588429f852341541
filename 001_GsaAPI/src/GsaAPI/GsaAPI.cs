/*
 * Exposes native structural-model entities (grid line and point loads, grid planes and surfaces,
 * load cases, spring properties, nodes and their restraints) as managed objects whose properties
 * read and write the native fields through a raw pointer. Each wrapper derives from a handle class
 * that holds that pointer and an owner object, and `Wrapped()` hands the pointer to the
 * properties. After each native call, `GC.KeepAlive(this)` keeps the wrapper reachable, so it
 * cannot be collected and its native memory released while the call is still running. Most setters
 * call `CheckEditability` before writing. `ReleaseNative` frees the native object only when the
 * handle has no owner, so wrappers created with an owner, such as the restraint a `Node` returns,
 * never free memory they do not own.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
	public class GridLineLoad : GridLineLoadHandle
	{
		/// <summary>
		/// `Type` translates this enum to and from the native shape. `EXPLICIT_POLYLINE` pairs with
		/// `SHAPE_POLYLINE`, and every other native shape reads back as `POLYLINE_REFERENCE`.
		/// </summary>
		public enum PolyLineType
		{
			EXPLICIT_POLYLINE,
			POLYLINE_REFERENCE
		}

		/// <summary>
		/// The parameterless constructor does nothing beyond the base handle's own parameterless
		/// constructor.
		/// </summary>
		public GridLineLoad()
		{
		}

		/// <summary>
		/// Wraps an existing native load. Passing a non-null owner means `ReleaseNative` will leave
		/// that memory alone on disposal.
		/// </summary>
		internal unsafe GridLineLoad(CGridLineLoad* gridLineLoad, object owner)
			: base(gridLineLoad, owner)
		{
		}

		public unsafe bool IsProjected
		{
			// The bool is marshalled as a single byte, matching the one-byte native bool.
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				CGridLineLoad* ptr = Wrapped();
				bool result = ptr->isProjected();
				// Keeps the wrapper reachable until the native read has returned, so disposal or
				// finalization cannot free the pointer in the middle of the call.
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				if (this != null)
				{
					// Runs before the pointer is fetched and written, so any exception it raises
					// stops the edit with the native value unchanged.
					CheckEditability();
				}
				CGridLineLoad* ptr = Wrapped();
				ptr->setProjected(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// `ValueAtStart` and `ValueAtEnd` share the native `getValue`/`setValue` pair and differ
		/// only in the `START` or `END` position argument passed.
		/// </summary>
		public unsafe double ValueAtStart
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				double result = ptr->getValue(CGridLineLoad.Position.START);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				CGridLineLoad* ptr = Wrapped();
				ptr->setValue(CGridLineLoad.Position.START, value);
				GC.KeepAlive(this);
			}
		}

		public unsafe double ValueAtEnd
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				double result = ptr->getValue(CGridLineLoad.Position.END);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				CGridLineLoad* ptr = Wrapped();
				ptr->setValue(CGridLineLoad.Position.END, value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The load case is held as a plain integer reference and passed through unchanged in both
		/// directions.
		/// </summary>
		public unsafe int Case
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				int result = ptr->getCase();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridLineLoad* ptr = Wrapped();
				ptr->setCase(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int AxisProperty
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				int result = ptr->getAxisProperty();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridLineLoad* ptr = Wrapped();
				ptr->setAxisProperty(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int GridSurface
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				int result = ptr->getGridSurface();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				CGridLineLoad* ptr = Wrapped();
				ptr->setGridSurface(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The setter passes the reference together with a fixed `true` second argument to the
		/// native call.
		/// </summary>
		public unsafe int PolyLineReference
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				int result = ptr->getPolyLineReference();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				CGridLineLoad* ptr = Wrapped();
				ptr->setPolyLineReference(value, true);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The getter converts the native direction by its numeric value, so the managed and native
		/// enums must agree member for member on their integers.
		/// </summary>
		public unsafe global::GsaAPI.Direction Direction
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				Pellenex.Direction result = ptr->getDirection();
				GC.KeepAlive(this);
				return (global::GsaAPI.Direction)result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				// Only X, Y and Z reach the native setter, and any other value throws
				// `ArgumentException`. Because the editability check runs first, a non-editable
				// load reports that check before the direction is validated.
				switch (value)
				{
				case global::GsaAPI.Direction.X:
				case global::GsaAPI.Direction.Y:
				case global::GsaAPI.Direction.Z:
				{
					CGridLineLoad* ptr = Wrapped();
					ptr->setDirection((Pellenex.Direction)value);
					GC.KeepAlive(this);
					break;
				}
				default:
					throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
				}
			}
		}

		/// <summary>
		/// Compares the native shape with `SHAPE_POLYLINE`. A result of zero means equal and gives
		/// `EXPLICIT_POLYLINE`; any other shape, for example `SHAPE_REFERENCE`, gives
		/// `POLYLINE_REFERENCE`.
		/// </summary>
		public unsafe PolyLineType Type
		{
			get
			{
				PolyLineType polyLineReference = PolyLineType.POLYLINE_REFERENCE;
				PolyLineType result;
				if (Wrapped()->getShape().CompareTo(CGridLineLoad.Shape.SHAPE_POLYLINE) == 0)
				{
					result = PolyLineType.EXPLICIT_POLYLINE;
				}
				else
				{
					result = polyLineReference;
				}
				GC.KeepAlive(this);
				return result;
			}
			// Only `EXPLICIT_POLYLINE` maps to `SHAPE_POLYLINE`. Every other value, including an
			// out-of-range cast such as `(PolyLineType)5`, is written as `SHAPE_REFERENCE`.
			set
			{
				CGridLineLoad.Shape shapeReference = CGridLineLoad.Shape.SHAPE_REFERENCE;
				CGridLineLoad.Shape result;
				if (value == PolyLineType.EXPLICIT_POLYLINE)
				{
					result = CGridLineLoad.Shape.SHAPE_POLYLINE;
				}
				else
				{
					result = shapeReference;
				}
				CGridLineLoad* ptr = Wrapped();
				ptr->setShape(result);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Read-only. Each read copies the null-terminated native label into a new managed string,
		/// so changes to the label later are not reflected in strings already returned.
		/// </summary>
		public unsafe string Name
		{
			get
			{
				CGridLineLoad* ptr = Wrapped();
				string result = new string(ptr->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}
	}

	/// <summary>
	/// Wraps a native grid plane. Elevation, the storey flag and the two tolerances each go through
	/// their own native accessor.
	/// </summary>
	public class GridPlane : GridPlaneHandle
	{
		public GridPlane()
		{
		}

		internal unsafe GridPlane(CGridPlane* gridPlane, object owner)
			: base(gridPlane, owner)
		{
		}

		/// <summary>
		/// Maps onto the native level flag: `_isLevel` for reads and `_setIsLevel` for writes.
		/// </summary>
		public unsafe bool IsStoreyType
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				CGridPlane* ptr = Wrapped();
				bool result = ptr->_isLevel();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPlane* ptr = Wrapped();
				ptr->_setIsLevel(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int AxisProperty
		{
			get
			{
				CGridPlane* ptr = Wrapped();
				int result = ptr->_axisProperty();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPlane* ptr = Wrapped();
				ptr->_setProperty(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe double Elevation
		{
			get
			{
				CGridPlane* ptr = Wrapped();
				double result = ptr->_getLevel();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPlane* ptr = Wrapped();
				ptr->_setLevel(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// `ToleranceBelow` and `ToleranceAbove` share the native tolerance pair, selected by
		/// `Level.LOWER` or `Level.UPPER`.
		/// </summary>
		public unsafe double ToleranceBelow
		{
			get
			{
				CGridPlane* ptr = Wrapped();
				double result = ptr->_getTolerance(Pellenex.Data.Level.LOWER);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPlane* ptr = Wrapped();
				ptr->_setTolerance(Pellenex.Data.Level.LOWER, value);
				GC.KeepAlive(this);
			}
		}

		public unsafe double ToleranceAbove
		{
			get
			{
				CGridPlane* ptr = Wrapped();
				double result = ptr->_getTolerance(Pellenex.Data.Level.UPPER);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPlane* ptr = Wrapped();
				ptr->_setTolerance(Pellenex.Data.Level.UPPER, value);
				GC.KeepAlive(this);
			}
		}

		public unsafe string Name
		{
			get
			{
				CGridPlane* ptr = Wrapped();
				string result = new string(ptr->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}
	}

	/// <summary>
	/// Wraps a native grid point load. `Direction` is validated the same way as on `GridLineLoad`.
	/// </summary>
	public class GridPointLoad : GridPointLoadHandle
	{
		public GridPointLoad()
		{
		}

		internal unsafe GridPointLoad(CGridPointLoad* gridPointLoad, object owner)
			: base(gridPointLoad, owner)
		{
		}

		public unsafe double Value
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				double result = ptr->get_Value();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPointLoad* ptr = Wrapped();
				ptr->set_Value(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Read-only. Dereferences the address returned by `get_Pos` as a double and returns that
		/// first value.
		/// </summary>
		public unsafe double X
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				double result = *(double*)ptr->get_Pos();
				GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe int AxisProperty
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				int result = ptr->getAxisProperty();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPointLoad* ptr = Wrapped();
				ptr->setAxisProperty(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int Case
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				int result = ptr->getCase();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPointLoad* ptr = Wrapped();
				ptr->setCase(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int GridSurface
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				int result = ptr->getGridSurface();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridPointLoad* ptr = Wrapped();
				ptr->setGridSurface(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe global::GsaAPI.Direction Direction
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				Pellenex.Direction result = ptr->getDirection();
				GC.KeepAlive(this);
				return (global::GsaAPI.Direction)result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				switch (value)
				{
				case global::GsaAPI.Direction.X:
				case global::GsaAPI.Direction.Y:
				case global::GsaAPI.Direction.Z:
				{
					CGridPointLoad* ptr = Wrapped();
					ptr->setDirection((Pellenex.Direction)value);
					GC.KeepAlive(this);
					break;
				}
				default:
					throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
				}
			}
		}

		public unsafe string Name
		{
			get
			{
				CGridPointLoad* ptr = Wrapped();
				string result = new string(ptr->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}
	}

	public class GridSurface : GridSurfaceHandle
	{
		/// <summary>
		/// The explicit values 1 and 2 correspond to the integers exchanged with `_getElementType`
		/// and `_setElementType`, since both directions are plain casts.
		/// </summary>
		public enum Element_Type
		{
			ONE_DIMENSIONAL = 1,
			TWO_DIMENSIONAL = 2
		}

		/// <summary>
		/// The members take the implicit values 0, 1 and 2, which `SpanType` casts to and from the
		/// native `GridSpan` by number.
		/// </summary>
		public enum Span_Type
		{
			ONE_WAY,
			TWO_WAY_SIMPLIFIED_TRIBUTARY_AREAS,
			TWO_WAY
		}

		/// <summary>
		/// Only an internal constructor exists, so code outside this assembly cannot create a
		/// `GridSurface` directly.
		/// </summary>
		internal unsafe GridSurface(CGridSurface* gridSurface, object owner)
			: base(gridSurface, owner)
		{
		}

		public unsafe int GridPlane
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				int result = ptr->_getGridPlane();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setGridPlane(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Unlike the loads' enum `Direction`, this one is a double passed straight to and from the
		/// native surface.
		/// </summary>
		public unsafe double Direction
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				double result = ptr->_getDirection();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setDirection(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe double Tolerance
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				double result = ptr->_getTolerance();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setTolerance(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// A native integer outside 1–2 still casts into this enum and comes back as an undefined
		/// `Element_Type` value rather than throwing.
		/// </summary>
		public unsafe Element_Type ElementType
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				int result = ptr->_getElementType();
				GC.KeepAlive(this);
				return (Element_Type)result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setElementType((int)value);
				GC.KeepAlive(this);
			}
		}

		public unsafe Span_Type SpanType
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				GridSpan result = ptr->_getSpanType();
				GC.KeepAlive(this);
				return (Span_Type)result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setSpanType((GridSpan)value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Converted by numeric cast between `GridSurfaceExpansionType` and the native `GridExpn`,
		/// so their values must line up.
		/// </summary>
		public unsafe GridSurfaceExpansionType ExpansionType
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				GridExpn result = ptr->_getExpansionType();
				GC.KeepAlive(this);
				return (GridSurfaceExpansionType)result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CGridSurface* ptr = Wrapped();
				ptr->_setExpansionType((GridExpn)value);
				GC.KeepAlive(this);
			}
		}

		public unsafe string Name
		{
			get
			{
				CGridSurface* ptr = Wrapped();
				string result = new string(ptr->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Reads the native integer and names it through `Element_Type`. For example, 1 gives
		/// "ONE_DIMENSIONAL", while an undefined value such as 3 gives "3", because `Enum.ToString`
		/// falls back to the number.
		/// </summary>
		public unsafe string ElementTypeAsString()
		{
			CGridSurface* ptr = Wrapped();
			int result = ptr->_getElementType();
			GC.KeepAlive(this);
			string result2 = ((Element_Type)result).ToString();
			GC.KeepAlive(this);
			return result2;
		}

		/// <summary>
		/// Same approach through `Span_Type`: a native span of 2 returns "TWO_WAY".
		/// </summary>
		public unsafe string SpanTypeAsString()
		{
			CGridSurface* ptr = Wrapped();
			GridSpan result = ptr->_getSpanType();
			GC.KeepAlive(this);
			string result2 = ((Span_Type)result).ToString();
			GC.KeepAlive(this);
			return result2;
		}
	}

	/// <summary>
	/// Wraps a native load case title and exposes only its label.
	/// </summary>
	public class LoadCase : LoadCaseHandle
	{
		public LoadCase()
		{
		}

		internal unsafe LoadCase(CLoadCaseTitle* loadCase, object owner)
			: base(loadCase, owner)
		{
		}

		public unsafe string Name
		{
			get
			{
				CLoadCaseTitle* ptr = Wrapped();
				// The title pointer is reinterpreted as `NamedEntity*` to reach `getLabel`.
				string result = new string(((NamedEntity*)ptr)->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}
	}

	/// <summary>
	/// Both constructors pass `LOCKUP_TYPE` to the base, which fixes the spring kind this wrapper
	/// represents.
	/// </summary>
	public class LockupSpringProperty : SpringProperty
	{
		public LockupSpringProperty()
			: base(SpringType.LOCKUP_TYPE)
		{
		}

		internal unsafe LockupSpringProperty(CSpringProp* springProp, object owner)
			: base(springProp, owner, SpringType.LOCKUP_TYPE)
		{
		}

		/// <summary>
		/// The lockup stiffness is stored on the native spring under `Direction.Y`, so reads and
		/// writes both go through that single slot.
		/// </summary>
		public unsafe double Stiffness
		{
			get
			{
				CSpringProp* ptr = Wrapped();
				double result = ptr->getStiffness(Pellenex.Direction.Y);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CSpringProp* ptr = Wrapped();
				ptr->setStiffness(Pellenex.Direction.Y, value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// `PositiveLockup` and `NegativeLockup` share one native getter/setter pair, chosen by the
		/// `positiveLockup` flag.
		/// </summary>
		public unsafe double PositiveLockup
		{
			get
			{
				CSpringProp* ptr = Wrapped();
				double result = ptr->getLockups(positiveLockup: true);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CSpringProp* ptr = Wrapped();
				ptr->setLockups(positiveLockup: true, value);
				GC.KeepAlive(this);
			}
		}

		public unsafe double NegativeLockup
		{
			get
			{
				CSpringProp* ptr = Wrapped();
				double result = ptr->getLockups(positiveLockup: false);
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CSpringProp* ptr = Wrapped();
				ptr->setLockups(positiveLockup: false, value);
				GC.KeepAlive(this);
			}
		}
	}

	/// <summary>
	/// Both constructors pass `MATRIX_TYPE` to the base. The only exposed field is the integer read
	/// by `getSpringMatrixRow`.
	/// </summary>
	public class MatrixSpringProperty : SpringProperty
	{
		public MatrixSpringProperty()
			: base(SpringType.MATRIX_TYPE)
		{
		}

		internal unsafe MatrixSpringProperty(CSpringProp* springProp, object owner)
			: base(springProp, owner, SpringType.MATRIX_TYPE)
		{
		}

		public unsafe int SpringMatrix
		{
			get
			{
				CSpringProp* ptr = Wrapped();
				int result = ptr->getSpringMatrixRow();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CSpringProp* ptr = Wrapped();
				ptr->setSpringMatrixRow(value);
				GC.KeepAlive(this);
			}
		}
	}

	/// <summary>
	/// Presents the six native booleans of a `Vbool6` as `X`, `Y`, `Z`, `XX`, `YY` and `ZZ`,
	/// reading and writing the native storage directly.
	/// </summary>
	public class NodalRestraint : RestraintHandle
	{
		public NodalRestraint()
		{
		}

		internal unsafe NodalRestraint(Vbool6* restraint, object owner)
			: base(restraint, owner)
		{
		}

		/// <summary>
		/// The setter checks editability on the owner, because `RestraintHandle` itself does not
		/// derive from `SidAblility`. When the owner is null or not a `SidAblility`, the
		/// null-conditional call skips the check and the write still happens.
		/// </summary>
		public unsafe bool X
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getX();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setX(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool Y
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getY();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setY(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool Z
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getZ();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setZ(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool XX
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getXX();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setXX(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool YY
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getYY();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setYY(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool ZZ
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				Vbool6* ptr = Wrapped();
				bool result = ptr->getZZ();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				(Owner() as SidAblility)?.CheckEditability();
				Vbool6* ptr = Wrapped();
				ptr->setZZ(value);
				GC.KeepAlive(this);
			}
		}
	}
}

namespace std
{
	/// <summary>
	/// An 8-byte opaque value whose copy and destruction are both delegated to `NativeModule`.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)]
	[NativeCppClass]
	internal struct NativeHandle2
	{
		/// <summary>
		/// Raw storage that only the native copy and destroy routines interpret.
		/// </summary>
		private long data;

		[SpecialName]
		public unsafe static void CopyFrom(NativeHandle2* target, NativeHandle2* source)
		{
			// A null target makes the copy a no-op; `Destroy` below forwards its pointer without
			// any such check.
			if (target != null)
			{
				NativeModule.CopyNativeHandle2(target, source);
			}
		}

		[SpecialName]
		public unsafe static void Destroy(NativeHandle2* target)
		{
			NativeModule.DestroyNativeHandle2(target);
		}
	}
}

namespace GsaAPI
{
	/// <summary>
	/// Wraps a native node. The property references, position, colour and restraint are all read
	/// from or written to the node's own native data.
	/// </summary>
	public class Node : NodeHandle
	{
		public Node()
		{
		}

		internal unsafe Node(CNode* node, object owner)
			: base(node, owner)
		{
		}

		public unsafe string Name
		{
			get
			{
				CNode* ptr = Wrapped();
				string result = new string(((NamedEntity*)ptr)->getLabel());
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Reads through `_getAxisReference` but writes through `_setAxisProperty`.
		/// </summary>
		public unsafe int AxisProperty
		{
			get
			{
				CNode* ptr = Wrapped();
				int result = ptr->_getAxisReference();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CNode* ptr = Wrapped();
				ptr->_setAxisProperty(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int SpringProperty
		{
			get
			{
				CNode* ptr = Wrapped();
				int result = ptr->_getSpringReference();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CNode* ptr = Wrapped();
				ptr->_setSpringReference(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Reads the mass reference and writes it back through `_setNodalMassReference`.
		/// </summary>
		public unsafe int MassProperty
		{
			get
			{
				CNode* ptr = Wrapped();
				int result = ptr->_getMassReference();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CNode* ptr = Wrapped();
				ptr->_setNodalMassReference(value);
				GC.KeepAlive(this);
			}
		}

		public unsafe int DamperProperty
		{
			get
			{
				CNode* ptr = Wrapped();
				int result = ptr->_getNodalDamperReference();
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CNode* ptr = Wrapped();
				ptr->_setNodalDamperReference(value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Each read builds a new `Vector3` from the pointer returned by `_getPosition` and passes
		/// this node to it as well.
		/// </summary>
		public unsafe Vector3 Position => new Vector3(Wrapped()->_getPosition(), this);

		/// <summary>
		/// Write-only. The boxed colour is converted to a `uint` by `Convert.ColourRGBToCOLORREF`
		/// before being stored through the node's `NamedEntity` view.
		/// </summary>
		public unsafe ValueType Colour
		{
			set
			{
				if (this != null)
				{
					CheckEditability();
				}
				CNode* ptr = Wrapped();
				uint colourRGBToCOLORREF = Convert.ColourRGBToCOLORREF(value);
				((NamedEntity*)ptr)->set_Colour(colourRGBToCOLORREF);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Each read wraps the node's own `Vbool6` with this node as owner. Edits therefore change
		/// the node directly, and disposing the returned restraint never frees the node's memory.
		/// </summary>
		public unsafe NodalRestraint Restraint
		{
			get
			{
				CNode* ptr = Wrapped();
				Vbool6* val = ptr->_getRestraint();
				GC.KeepAlive(this);
				return new NodalRestraint(val, this);
			}
		}
	}
}

namespace GsaAPI
{
	public partial class GridLineLoadHandle : SidAblility, IDisposable
	{
		/// <summary>
		/// A non-null owner marks the native object as belonging to someone else, and
		/// `ReleaseNative` then leaves it in place.
		/// </summary>
		private object m_owner;

		/// <summary>
		/// Becomes null once released. `Wrapped()` returns it without checking, so properties used
		/// after disposal receive a null pointer.
		/// </summary>
		private unsafe CGridLineLoad* m_pWrapped;

		/// <summary>
		/// Frees only when there is no owner and the pointer is set: the destroy call runs before
		/// `delete`, and the field is then cleared, so a second call does nothing.
		/// </summary>
		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CGridLineLoad* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CGridLineLoad* ptr = pWrapped;
					NativeModule.DestroyGridLineLoad(ptr);
					NativeModule.delete(ptr, 816ul);
					m_pWrapped = null;
				}
			}
		}

		/// <summary>
		/// Forwards to `ReleaseNative` and does nothing else.
		/// </summary>
		private void Cleanup()
		{
			ReleaseNative();
		}

		/// <summary>
		/// Both branches call `ReleaseNative`, so the `disposing` flag does not change what is
		/// released.
		/// </summary>
		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		/// <summary>
		/// Releases the native memory, then uses `SuppressFinalize` so the runtime will not call a
		/// finalizer for this object afterwards.
		/// </summary>
		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Returns the raw pointer, which is null after an owner-less release.
		/// </summary>
		internal unsafe CGridLineLoad* Wrapped()
		{
			return m_pWrapped;
		}
	}

	public partial class GridPlaneHandle : SidAblility, IDisposable
	{
		private object m_owner;

		private unsafe CGridPlane* m_pWrapped;

		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CGridPlane* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CGridPlane* ptr = pWrapped;
					NativeModule.DestroyGridPlane(ptr);
					NativeModule.delete(ptr, 344ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe CGridPlane* Wrapped()
		{
			return m_pWrapped;
		}
	}

	public partial class GridPointLoadHandle : SidAblility, IDisposable
	{
		private object m_owner;

		private unsafe CGridPointLoad* m_pWrapped;

		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CGridPointLoad* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CGridPointLoad* ptr = pWrapped;
					NativeModule.DestroyGridPointLoad(ptr);
					NativeModule.delete(ptr, 408ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe CGridPointLoad* Wrapped()
		{
			return m_pWrapped;
		}
	}

	public partial class GridSurfaceHandle : SidAblility, IDisposable
	{
		private object m_owner;

		private unsafe CGridSurface* m_pWrapped;

		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CGridSurface* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CGridSurface* ptr = pWrapped;
					NativeModule.DestroyGridSurface(ptr);
					NativeModule.delete(ptr, 1304ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe CGridSurface* Wrapped()
		{
			return m_pWrapped;
		}
	}

	public partial class LoadCaseHandle : SidAblility, IDisposable
	{
		private object m_owner;

		private unsafe CLoadCaseTitle* m_pWrapped;

		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CLoadCaseTitle* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CLoadCaseTitle* ptr = pWrapped;
					// The load case title is destroyed through its `NamedEntity` view before its
					// memory is deleted.
					NativeModule.DestroyNamedEntity((NamedEntity*)ptr);
					NativeModule.delete(ptr, 328ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe CLoadCaseTitle* Wrapped()
		{
			return m_pWrapped;
		}
	}

	public partial class RestraintHandle : IDisposable
	{
		private object m_owner;

		private unsafe Vbool6* m_pWrapped;

		/// <summary>
		/// Exposed so `NodalRestraint` setters can run the owner's editability check.
		/// </summary>
		internal object Owner()
		{
			return m_owner;
		}

		/// <summary>
		/// The restraint's native memory is only deleted, with no separate destroy call before it.
		/// </summary>
		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				Vbool6* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					Vbool6* ptr = pWrapped;
					NativeModule.delete(ptr, 6ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe Vbool6* Wrapped()
		{
			return m_pWrapped;
		}

		/// <summary>
		/// Stores both the pointer and the owner as given, without copying the native data. A
		/// non-null owner therefore shares the memory rather than taking it over.
		/// </summary>
		internal unsafe RestraintHandle(Vbool6* wrapped, object owner)
		{
			m_owner = owner;
			m_pWrapped = wrapped;
		}
	}

	public partial class NodeHandle : SidAblility, IDisposable
	{
		private object m_owner;

		private unsafe CNode* m_pWrapped;

		/// <summary>
		/// Same release rule as the other handles: the node is destroyed and deleted only when
		/// there is no owner and the pointer is set.
		/// </summary>
		private unsafe void ReleaseNative()
		{
			if (m_owner == null)
			{
				CNode* pWrapped = m_pWrapped;
				if (pWrapped != null)
				{
					CNode* ptr = pWrapped;
					NativeModule.DestroyNode(ptr);
					NativeModule.delete(ptr, 528ul);
					m_pWrapped = null;
				}
			}
		}

		private void Cleanup()
		{
			ReleaseNative();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseNative();
				return;
			}
			ReleaseNative();
		}

		public void Dispose()
		{
			Dispose(disposing: true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		internal unsafe CNode* Wrapped()
		{
			return m_pWrapped;
		}
	}
}
