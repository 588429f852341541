namespace GsaAPI {
    public class UiUnits : UnitsBase {
        internal unsafe UiUnits(Pellenex.Data.CUnit* axis, object owner) : base(axis, owner) {
        }
        /// <summary>
        /// Units for force
        /// </summary>
        public unsafe ForceUnit Force {
            get {
                // Each getter returns the native unit index cast directly to the managed enum. Any
                // getter without a remap relies on the two numberings matching.
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Force);
                System.GC.KeepAlive(this);
                return (ForceUnit)num;
            }
            set {
                // Every setter passes the enum value straight through as the native unit index for
                // that dimension.
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Force, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Large units for length
        /// </summary>
        public unsafe LengthUnit LengthLarge {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.GridCoordinates);
                System.GC.KeepAlive(this);
                return (LengthUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.GridCoordinates, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Small units for length
        /// </summary>
        public unsafe LengthUnit LengthSmall {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Length);
                System.GC.KeepAlive(this);
                return (LengthUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Length, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Length units for section
        /// </summary>
        public unsafe LengthUnit LengthSections {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Section);
                System.GC.KeepAlive(this);
                return (LengthUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Section, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Mass units
        /// </summary>
        public unsafe MassUnit Mass {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Mass);
                System.GC.KeepAlive(this);
                return (MassUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Mass, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Temperature units
        /// </summary>
        public unsafe TemperatureUnit Temperature {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Temperature);
                System.GC.KeepAlive(this);
                return (TemperatureUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Temperature, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Short time units, such as damping
        /// </summary>
        public unsafe TimeUnit TimeShort {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.DampingTime);
                System.GC.KeepAlive(this);
                return (TimeUnit)num;
            }
            set {
                // Year is rejected for short times before anything is written, so the stored unit
                // stays as it was.
                if (value == TimeUnit.Year) {
                    throw new System.ArgumentException("Invalid time unit. Year not allowed");
                }
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.DampingTime, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Medium time units, such as frequency
        /// </summary>
        public unsafe TimeUnit TimeMedium {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.FrequencyTime);
                int num2;
                // The native frequency-time unit has no slot for Millisecond. Native indices above
                // 0 are shifted up by one and 0 stays 0. For example, native 1 gives enum value 2.
                if (num != 0) {
                    num2 = num + 1;
                } else {
                    num2 = 0;
                }
                System.GC.KeepAlive(this);
                return (TimeUnit)num2;
            }
            set {
                // Millisecond has no native counterpart on this dimension, so it is rejected
                // before the mapping below.
                if (value == TimeUnit.Millisecond) {
                    throw new System.ArgumentException("Invalid time unit. Millisecond not allowed");
                }
                Pellenex.Data.CUnit* ptr = Wrapped();
                TimeUnit value2;
                // This reverses the getter's shift: enum value 2 is stored as native 1. Enum value
                // 0 is stored as TimeUnit.Second.
                if (value != 0) {
                    value2 = (TimeUnit)((int)value - 1);
                } else {
                    value2 = TimeUnit.Second;
                }
                ATL.SetMacro.length(ptr, Pellenex.Dimension.FrequencyTime, (int)value2);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Long time units, such as velocity
        /// </summary>
        public unsafe TimeUnit TimeLong {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Velocity);
                int num2;
                // Same shift as TimeMedium: native 0 stays 0 and native n becomes n + 1.
                if (num != 0) {
                    num2 = num + 1;
                } else {
                    num2 = 0;
                }
                System.GC.KeepAlive(this);
                return (TimeUnit)num2;
            }
            set {
                // Millisecond is rejected here for the same reason as in TimeMedium.
                if (value == TimeUnit.Millisecond) {
                    throw new System.ArgumentException("Invalid time unit. Millisecond not allowed");
                }
                Pellenex.Data.CUnit* ptr = Wrapped();
                TimeUnit value2;
                // Reverses the getter's shift: enum value n is stored as native n - 1, and enum
                // value 0 is stored as TimeUnit.Second.
                if (value != 0) {
                    value2 = (TimeUnit)((int)value - 1);
                } else {
                    value2 = TimeUnit.Second;
                }
                ATL.SetMacro.length(ptr, Pellenex.Dimension.Velocity, (int)value2);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for strain
        /// </summary>
        public unsafe StrainUnit Strain {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Strain);
                System.GC.KeepAlive(this);
                return (StrainUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Strain, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for stress
        /// </summary>
        public unsafe StressUnit Stress {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Stress);
                System.GC.KeepAlive(this);
                return (StressUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Stress, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for velocity
        /// </summary>
        public unsafe VelocityUnit Velocity {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.VelocityLengthUnit);
                System.GC.KeepAlive(this);
                return (VelocityUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.VelocityLengthUnit, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for acceleration
        /// </summary>
        public unsafe AccelerationUnit Acceleration {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Acceleration);
                System.GC.KeepAlive(this);
                return (AccelerationUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Acceleration, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for energy
        /// </summary>
        public unsafe EnergyUnit Energy {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Energy);
                System.GC.KeepAlive(this);
                return (EnergyUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Energy, (int)value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Unit for angles
        /// </summary>
        public unsafe AngleUnit Angle {
            get {
                int num = ATL.GetMacro.unitType(Wrapped(), Pellenex.Dimension.Angle);
                System.GC.KeepAlive(this);
                return (AngleUnit)num;
            }
            set {
                ATL.SetMacro.length(Wrapped(), Pellenex.Dimension.Angle, (int)value);
                System.GC.KeepAlive(this);
            }
        }
    }
    /// <summary>
    /// Base for every edge load wrapper. It holds one native edge load and frees it only when no
    /// owner object was supplied.
    /// </summary>
    public class EdgeLoadHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.CEdgeLoad* m_pWrapped;
        internal unsafe Pellenex.Data.CEdgeLoad* Wrapped() {
            return m_pWrapped;
        }
        /// <summary>
        /// When m_owner is set, the pointer belongs to that owner's native data, so freeing it here
        /// would release memory still in use there.
        /// </summary>
        private unsafe void DestroyWrapped() {
            if (m_owner == null) {
                Pellenex.Data.CEdgeLoad* wrapped;
                Pellenex.Data.CEdgeLoad* wrapped2 = m_pWrapped;
                if (wrapped2 != null) {
                    // The native destructor runs before the block is freed, so the object is torn
                    // down while its memory is still valid.
                    wrapped = wrapped2;
                    GSA_API.GSA_API_NativeMethods.delete_CEdgeLoad(wrapped);
                    VB6API.free((void*)wrapped, (System.UIntPtr)560L);
                    // Clearing the pointer makes a second Dispose, or the finalizer after Dispose,
                    // do nothing instead of freeing twice.
                    m_pWrapped = null;
                }
            }
        }
        /// <summary>
        /// Finalizer path. It releases the same native object as Dispose when the caller never
        /// disposed this wrapper.
        /// </summary>
        private void FinalizeWrapped() {
            DestroyWrapped();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            DestroyWrapped();
        }
        /// <summary>
        /// The finalizer is suppressed after an explicit release because the native object is
        /// already gone.
        /// </summary>
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            // Keeps this wrapper reachable until Dispose has returned, so the finalizer cannot run
            // on it during the call.
            System.GC.KeepAlive(this);
        }
    }
    public class EdgeLoad : EdgeLoadHandle {
        /// <summary>
        /// Constructor for a load with the pressures at both ends of the edge
        /// </summary>
        public unsafe EdgeLoad(double pressureAtEnd1, double pressureAtEnd2) {
            // The flag is set only after both ends are written. If either native call throws, the
            // finally block releases the native object at once rather than leaving it for the
            // finalizer.
            bool flag = false;
            try {
                // Index 0 is end 1 and index 1 is end 2, matching ValueAtEnd1 and ValueAtEnd2.
                GSA_API.GSA_API_NativeMethods.CEdgeLoad_setValue(Wrapped(), 0, pressureAtEnd1);
                GSA_API.GSA_API_NativeMethods.CEdgeLoad_setValue(Wrapped(), 1, pressureAtEnd2);
                // Every native call in these wrappers is followed by KeepAlive. Otherwise the
                // collector could finalize this object, and free the native memory, while the raw
                // pointer from Wrapped() is still being used.
                System.GC.KeepAlive(this);
                flag = true;
            } finally {
                if (!flag) {
                    base.Dispose(disposing: true);
                }
            }
        }
        /// <summary>
        /// Constructor for an empty load
        /// </summary>
        public EdgeLoad() {
        }
        /// <summary>
        /// Wraps an existing native load. A non-null owner means the pointer is borrowed and
        /// Dispose will not free it.
        /// </summary>
        internal unsafe EdgeLoad(Pellenex.Data.CEdgeLoad* edgeLoad, object owner)
            : base(edgeLoad, owner) {
        }
        /// <summary>
        /// Case
        /// </summary>
        public unsafe int Case {
            get {
                // The edge load pointer is cast to its load base so that the shared case accessors
                // can be used.
                int result = GSA_API.GSA_API_NativeMethods.CLoadBase_getCase((Pellenex.Data.CLoadBase*)Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CLoadBase_setCase((Pellenex.Data.CLoadBase*)Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Axis property reference
        /// </summary>
        public unsafe int AxisProperty {
            get {
                int result = GSA_API.GSA_API_NativeMethods.CLoadBase_getAxisProperty(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CLoadBase_setAxisProperty(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Application direction
        /// </summary>
        public unsafe Direction Direction {
            get {
                Pellenex.Direction result = GSA_API.GSA_API_NativeMethods.CLoadBase_getDirection(Wrapped());
                System.GC.KeepAlive(this);
                return (Direction)result;
            }
            set {
                // Edge loads accept only translational directions. Any other value throws before
                // the native object is touched, so the stored direction stays as it was.
                switch (value) {
                    case Direction.X:
                    case Direction.Y:
                    case Direction.Z:
                        GSA_API.GSA_API_NativeMethods.CLoadBase_setDirection(Wrapped(), (Pellenex.Direction)value);
                        System.GC.KeepAlive(this);
                        break;
                    default:
                        throw new System.ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
                }
            }
        }
        /// <summary>
        /// Load name
        /// </summary>
        public unsafe string Name {
            get {
                // Returns a new managed copy of the name, so the string stays valid after this
                // wrapper is disposed.
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
        }
        /// <summary>
        /// Edge 1, 2, 3, 4 of the panel the load is applied to
        /// </summary>
        public unsafe int Edge {
            get {
                int result = GSA_API.GSA_API_NativeMethods.CEdgeLoad_getEdge(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CEdgeLoad_setEdge(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Pressure at end 1 of the edge
        /// </summary>
        public unsafe double ValueAtEnd1 {
            get {
                double result = GSA_API.GSA_API_NativeMethods.CEdgeLoad_getValue(Wrapped(), 0);
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CEdgeLoad_setValue(Wrapped(), 0, value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Pressure at end 2 of the edge
        /// </summary>
        public unsafe double ValueAtEnd2 {
            get {
                double result = GSA_API.GSA_API_NativeMethods.CEdgeLoad_getValue(Wrapped(), 1);
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CEdgeLoad_setValue(Wrapped(), 1, value);
                System.GC.KeepAlive(this);
            }
        }
    }
    /// <summary>
    /// Plain value pair with no native state. The internal constructor yields member 0 and replica
    /// 0.
    /// </summary>
    public class ParentMember {
        private int member;

        private int replica;

        public int Member => member;

        public int Replica => replica;

        public ParentMember(int member, int replica) {
            this.member = member;
            this.replica = replica;
        }

        internal ParentMember() {
            member = 0;
            replica = 0;
        }
    }
    /// <summary>
    /// Same ownership rules as the edge load handle: the native load panel is freed only when there
    /// is no owner, and at most once.
    /// </summary>
    public class LoadPanelHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.LoadPanel* m_pWrapped;
        internal unsafe Pellenex.Data.LoadPanel* Wrapped() {
            return m_pWrapped;
        }
        private unsafe void DestroyWrapped() {
            if (m_owner == null) {
                Pellenex.Data.LoadPanel* wrapped;
                Pellenex.Data.LoadPanel* wrapped2 = m_pWrapped;
                if (wrapped2 != null) {
                    wrapped = wrapped2;
                    GSA_API.GSA_API_NativeMethods.delete_LoadPanel(wrapped);
                    VB6API.free((void*)wrapped, (System.UIntPtr)224L);
                    // Clearing the pointer after the free keeps repeated Dispose calls and the
                    // finalizer from freeing the block again.
                    m_pWrapped = null;
                }
            }
        }
        private void FinalizeWrapped() {
            DestroyWrapped();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            DestroyWrapped();
        }
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
    /// <summary>
    /// LoadPanel
    /// </summary>
    public class LoadPanelElement : LoadPanelHandle {
        /// <summary>
        /// Constructor for an empty load panel element
        /// </summary>
        public LoadPanelElement() {
        }
        internal unsafe LoadPanelElement(Pellenex.Data.LoadPanel* load_panel_element, object owner)
            : base(load_panel_element, owner) {
        }
        /// <summary>
        /// Load panel element name
        /// </summary>
        public unsafe string Name {
            get {
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
        }
        /// <summary>
        /// Load panel element colour
        /// </summary>
        public unsafe System.ValueType Colour {
            // Write-only. The colour is converted to a COLORREF value before it is stored on the
            // native entity.
            set {
                Pellenex.Data.LoadPanel* wrapped = Wrapped();
                uint colour = Convert.ColourRGBToCOLORREF(value);
                GSA_API.GSA_API_NativeMethods.NamedEntity_setColour((Pellenex.NamedEntity*)wrapped, colour);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Load panel element property
        /// </summary>
        public unsafe int Property {
            get {
                int result = GSA_API.GSA_API_NativeMethods.LoadPanel_getProperty(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.LoadPanel_setProperty(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Load panel element group assignment
        /// </summary>
        public unsafe int Group {
            get {
                int result = GSA_API.GSA_API_NativeMethods.LoadPanel_getGroup(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.LoadPanel_setGroup(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
		/// Load panel element orientation angle
		/// </summary>
		public unsafe double OrientationAngle {
            get {
                double result = GSA_API.GSA_API_NativeMethods.LoadPanel_getOrientationAngle(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.LoadPanel_setOrientationAngle(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
		/// Load panel stage - is this a dummy panel element
		/// </summary>
		public unsafe bool IsDummy {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            get {
                bool result = GSA_API.GSA_API_NativeMethods.LoadPanel_isDummy(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            set {
                GSA_API.GSA_API_NativeMethods.LoadPanel_setIsDummy(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
		/// Topology lists
		/// </summary>
        public unsafe System.Collections.ObjectModel.ReadOnlyCollection<int> Topology {
            get {
                // The topology comes back as a read-only collection. Callers change the panel
                // through its other members, not through this list.
                System.Collections.ObjectModel.ReadOnlyCollection<int> result = ContainerHelper.evb(GSA_API.GSA_API_NativeMethods.LoadPanel_getTopology(Wrapped()));
                System.GC.KeepAlive(this);
                return result;
            }
        }
    }
    public partial class PolylineHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.CPolyline* m_pWrapped;
        internal unsafe Pellenex.Data.CPolyline* Wrapped() {
            return m_pWrapped;
        }
        /// <summary>
        /// Both release paths use the same routine, so the polyline is released the same way
        /// whether it is disposed or finalized.
        /// </summary>
        private void FinalizeWrapped() {
            flr();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            flr();
        }
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
    public class Polyline : PolylineHandle {
        /// <summary>
        /// Only an internal constructor exists, so polylines are created from native data with an
        /// owner, never on their own.
        /// </summary>
        internal unsafe Polyline(Pellenex.Data.CPolyline* polyline, object owner)
            : base(polyline, owner) {
        }
        public unsafe string Name {
            get {
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
        }
    }
    /// <summary>
    /// Report from a GSA Analysis task
    /// </summary>
    public class TaskReport {
#nullable enable
        /// <summary>
        /// The complete log of the current GSA task.
        /// </summary>
        internal string? _log;

        /// <summary>
        /// A list of the notes reported by GSA during the current task.
        /// </summary>
        internal System.Collections.ObjectModel.ReadOnlyCollection<string>? _notes;

        /// <summary>
        /// A list of the errors reported by GSA during the current task.
        /// </summary>
        internal System.Collections.ObjectModel.ReadOnlyCollection<string>? _errors;

        /// <summary>
        /// A list of the severe warnings reported by GSA during the current task.
        /// </summary>
        internal System.Collections.ObjectModel.ReadOnlyCollection<string>? _severeWarnings;

        /// <summary>
        /// A list of the warnings reported by GSA during the current task.
        /// </summary>
        internal System.Collections.ObjectModel.ReadOnlyCollection<string>? _warnings;

        /// <summary>
        /// The complete log of the current GSA task.
        /// </summary>
        public string? Log => _log;

        /// <summary>
        /// A list of the notes reported by GSA during the current task.
        /// </summary>
        public System.Collections.ObjectModel.ReadOnlyCollection<string>? Notes => _notes;

        /// <summary>
        /// A list of the warnings reported by GSA during the current task.
        /// </summary>
        public System.Collections.ObjectModel.ReadOnlyCollection<string>? Warnings => _warnings;

        /// <summary>
        /// A list of the severe warnings reported by GSA during the current task.
        /// </summary>
        public System.Collections.ObjectModel.ReadOnlyCollection<string>? SevereWarnings => _severeWarnings;

        /// <summary>
        /// A list of the errors reported by GSA during the current task.
        /// </summary>
        public System.Collections.ObjectModel.ReadOnlyCollection<string>? Errors => _errors;
#nullable disable
    }
    /// <summary>
    /// Same ownership rules as the other handles: the native spring property is freed only when
    /// there is no owner, and pointers are cleared after the free.
    /// </summary>
    public class SpringPropHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.CSpringProp* m_pWrapped;
        internal unsafe Pellenex.Data.CSpringProp* Wrapped() {
            return m_pWrapped;
        }
        private unsafe void DestroyWrapped() {
            if (m_owner == null) {
                Pellenex.Data.CSpringProp* wrapped;
                Pellenex.Data.CSpringProp* wrapped2 = m_pWrapped;
                if (wrapped2 != null) {
                    wrapped = wrapped2;
                    GSA_API.GSA_API_NativeMethods.delete_CSpringProp(wrapped);
                    VB6API.free((void*)wrapped, (System.UIntPtr)280L);
                    m_pWrapped = null;
                }
            }
        }
        private void FinalizeWrapped() {
            DestroyWrapped();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            DestroyWrapped();
        }
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
    /// <summary>
    /// Spring Property
    /// </summary>
    public class SpringProperty : SpringPropHandle {
        /// <summary>
        /// Creates a standalone spring and stamps its spring type. If that native call throws, the
        /// flag stays false and the native object is released immediately.
        /// </summary>
        internal unsafe SpringProperty(Pellenex.Data.SpringType type) {
            bool flag = false;
            try {
                GSA_API.GSA_API_NativeMethods.CSpringProp_setSpringType(Wrapped(), type);
                System.GC.KeepAlive(this);
                flag = true;
            } finally {
                if (!flag) {
                    Dispose(disposing: true);
                }
            }
        }

        /// <summary>
        /// Wraps a borrowed native spring but still overwrites its spring type with the subclass's
        /// type, so the wrapper and the native data agree.
        /// </summary>
        internal unsafe SpringProperty(Pellenex.Data.CSpringProp* springProp, object owner, Pellenex.Data.SpringType type)
            : base(springProp, owner) {
            bool flag = false;
            try {
                GSA_API.GSA_API_NativeMethods.CSpringProp_setSpringType(Wrapped(), type);
                System.GC.KeepAlive(this);
                flag = true;
            } finally {
                if (!flag) {
                    Dispose(disposing: true);
                }
            }
        }
        /// <summary>
        /// Spring name
        /// </summary>
        public unsafe string Name {
            get {
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }

        }
        /// <summary>
        /// Spring colour
        /// </summary>
        public unsafe System.ValueType Colour {
            set {
                Pellenex.Data.CSpringProp* wrapped = Wrapped();
                uint colour = Convert.ColourRGBToCOLORREF(value);
                GSA_API.GSA_API_NativeMethods.NamedEntity_setColour((Pellenex.NamedEntity*)wrapped, colour);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
		/// Damping Ratio
		/// </summary>
		public unsafe double DampingRatio {
            get {
                double result = GSA_API.GSA_API_NativeMethods.CSpringProp_getDampingRatio(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CSpringProp_setDampingRatio(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
    }
    /// <summary>
    /// Axial Spring Property
    /// </summary>
    public class AxialSpringProperty : SpringProperty {
        
        /// <summary>
		/// Constructor for an axial spring property
		/// </summary>
		public AxialSpringProperty()
            : base(Pellenex.Data.SpringType.AXIAL) {
        }
        internal unsafe AxialSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner)
            : base(springProp, owner, Pellenex.Data.SpringType.AXIAL) {
        }

        /// <summary>
        /// Stiffness
        /// </summary>
        public unsafe double Stiffness {
            get {
                // Axial stiffness is kept in the X slot of the native per-direction stiffness.
                double result = GSA_API.GSA_API_NativeMethods.CSpringProp_getStiffness(Wrapped(), Pellenex.Direction.X);
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CSpringProp_setStiffness(Wrapped(), Pellenex.Direction.X, value);
                System.GC.KeepAlive(this);
            }
        }
    }
    /// <summary>
    /// Same ownership rules as the other handles. Beam loads with an owner are never freed here.
    /// </summary>
    public class BeamLoadHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.CBeamLoad* m_pWrapped;
        internal unsafe Pellenex.Data.CBeamLoad* Wrapped() {
            return m_pWrapped;
        }
        private unsafe void DestroyWrapped() {
            if (m_owner == null) {
                Pellenex.Data.CBeamLoad* wrapped;
                Pellenex.Data.CBeamLoad* wrapped2 = m_pWrapped;
                if (wrapped2 != null) {
                    wrapped = wrapped2;
                    GSA_API.GSA_API_NativeMethods.delete_CBeamLoad(wrapped);
                    VB6API.free((void*)wrapped, (System.UIntPtr)576L);
                    m_pWrapped = null;
                }
            }
        }
        private void FinalizeWrapped() {
            DestroyWrapped();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            DestroyWrapped();
        }
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
    public partial class BeamLoad : BeamLoadHandle {
        /// <summary>
        /// Constructor for an empty load
        /// </summary>
        public BeamLoad() {
            // All three initial assignments must succeed. If any throws, the partly built native
            // load is disposed before the exception leaves the constructor.
            bool flag = false;
            try {
                // all loads have default type of uniform.
                this.Type = BeamLoadType.UNIFORM;
                this.EntityType = EntityType.Element;
                this.EntityList = "";
                flag = true;
            } finally {
                if (!flag) {
                    Dispose(disposing: true);
                }
            }
        }
        /// <summary>
        /// Borrowed native load. No defaults are applied, so the existing native values are kept.
        /// </summary>
        internal unsafe BeamLoad(Pellenex.Data.CBeamLoad* beamLoad, object owner)
            : base(beamLoad, owner) {
        }
        /// <summary>
        /// Entity type
        /// </summary>
        public unsafe EntityType EntityType {
            get {
                // The entity type is read from the load's entity list and converted to the managed
                // enum.
                EntityType result = Convert.EntityTypeFromAniJapi(GSA_API.GSA_API_NativeMethods.CEntityList_getType(GSA_API.GSA_API_NativeMethods.CLoadBase_getEntityList((Pellenex.Data.CLoadBase*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
            set { CheckEditability(); Pellenex.CList.SetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), Module1.bss(value)); System.GC.KeepAlive(this); }
        }
        /// <summary>
        /// Case
        /// </summary>
        public unsafe int Case {
            get {
                int result = GSA_API.GSA_API_NativeMethods.CLoadBase_getCase((Pellenex.Data.CLoadBase*)Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CLoadBase_setCase((Pellenex.Data.CLoadBase*)Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Type
        /// </summary>
        public unsafe BeamLoadType Type {
            get {
                Pellenex.Data.CBeamLoad.LoadType result = GSA_API.GSA_API_NativeMethods.CBeamLoad_getType(Wrapped());
                System.GC.KeepAlive(this);
                return (BeamLoadType)result;
            }
            set { CheckEditability(); Pellenex.Data.CBeamLoad.SetLoadType(Wrapped(), (Pellenex.Data.CBeamLoad.LoadType)value); System.GC.KeepAlive(this); }
        }
        /// <summary>
        /// Axis Poperty reference
        /// </summary>
        public unsafe int AxisProperty {
            get {
                int result = GSA_API.GSA_API_NativeMethods.CBeamLoad_getAxisProperty(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CBeamLoad_setAxisProperty(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Is the load projected onto the element
        /// </summary>
        public unsafe bool IsProjected {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            get {
                bool result = GSA_API.GSA_API_NativeMethods.CBeamLoad_isProjected(Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            set {
                GSA_API.GSA_API_NativeMethods.CBeamLoad_setProjected(Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Application direction
        /// </summary>
        public unsafe Direction Direction {
            get {
                Pellenex.Direction result = GSA_API.GSA_API_NativeMethods.CBeamLoad_getDirection(Wrapped());
                System.GC.KeepAlive(this);
                return (Direction)result;
            }
            set {
                // Beam loads also accept the rotational directions XX, YY and ZZ. Any other value
                // throws without changing the native load.
                switch (value) {
                    case Direction.X:
                    case Direction.Y:
                    case Direction.Z:
                    case Direction.XX:
                    case Direction.YY:
                    case Direction.ZZ:
                        GSA_API.GSA_API_NativeMethods.CBeamLoad_setDirection(Wrapped(), (Pellenex.Direction)value);
                        System.GC.KeepAlive(this);
                        break;
                    default:
                        throw new System.ArgumentException("Invalid load direction. Load can be applied in X, Y, Z, XX, YY and ZZ direction");
                }
            }
        }
        /// <summary>
        /// Name
        /// </summary>
        public unsafe string Name {
            get {
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
        }
        /// <summary>
        /// Get the load position (distance from start node of the element)
        /// </summary>
        public unsafe double Position(int position) {
            // The position argument is passed to native code unchecked. Range checking, if any,
            // happens on the native side.
            double result = GSA_API.GSA_API_NativeMethods.CBeamLoad_getPosition(Wrapped(), position);
            System.GC.KeepAlive(this);
            return result;
        }
        /// <summary>
        /// Set the load position (distance from start node of the element)
        /// </summary>
        public unsafe void SetPosition(int position, double value) {
            GSA_API.GSA_API_NativeMethods.CBeamLoad_setPosition(Wrapped(), position, value);
            System.GC.KeepAlive(this);
        }
        /// <summary>
        /// Load value
        /// </summary>
        public unsafe double Value(int position) {
            double result = GSA_API.GSA_API_NativeMethods.CBeamLoad_getValue(Wrapped(), position);
            System.GC.KeepAlive(this);
            return result;
        }
        /// <summary>
        /// Set load value
        /// </summary>
        public unsafe void SetValue(int position, double value) {
            GSA_API.GSA_API_NativeMethods.CBeamLoad_setValue(Wrapped(), position, value);
            System.GC.KeepAlive(this);
        }
        /// <summary>
        /// Load type as a string
        /// </summary>
        public unsafe string TypeAsString() {
            // The name comes from the managed BeamLoadType enum, so a native value that enum does
            // not define is shown as its number.
            Pellenex.Data.CBeamLoad.LoadType num = GSA_API.GSA_API_NativeMethods.CBeamLoad_getType(Wrapped());
            System.GC.KeepAlive(this);
            string result = ((System.Enum)(BeamLoadType)num).ToString();
            System.GC.KeepAlive(this);
            return result;
        }
        /// <summary>
        /// Load direction as a string
        /// </summary>
        public unsafe string DirectionAsString() {
            Pellenex.Direction num = GSA_API.GSA_API_NativeMethods.CBeamLoad_getDirection(Wrapped());
            System.GC.KeepAlive(this);
            string result = ((System.Enum)(Direction)num).ToString();
            System.GC.KeepAlive(this);
            return result;
        }
    }
    /// <summary>
    /// Same ownership rules as the other handles, applied to the native beam thermal load.
    /// </summary>
    public class BeamThermalLoadHandle : SidAblility, System.IDisposable {
        private object m_owner;
        private unsafe Pellenex.Data.CBeamThermalLoad* m_pWrapped;
        internal unsafe Pellenex.Data.CBeamThermalLoad* Wrapped() {
            return m_pWrapped;
        }
        private unsafe void DestroyWrapped() {
            if (m_owner == null) {
                Pellenex.Data.CBeamThermalLoad* wrapped;
                Pellenex.Data.CBeamThermalLoad* wrapped2 = m_pWrapped;
                if (wrapped2 != null) {
                    wrapped = wrapped2;
                    GSA_API.GSA_API_NativeMethods.delete_CBeamThermalLoad(wrapped);
                    VB6API.free((void*)wrapped, (System.UIntPtr)568L);
                    m_pWrapped = null;
                }
            }
        }
        private void FinalizeWrapped() {
            DestroyWrapped();
        }
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            DestroyWrapped();
        }
        public void Dispose() {
            Dispose(disposing: true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
    public partial class BeamThermalLoad : BeamThermalLoadHandle {
        /// <summary>
		/// Constructor for an empty load
		/// </summary>
		public unsafe BeamThermalLoad() {
            // Sets uniform axial thermal type, element entity type and an entity list. If any step
            // throws, the new native load is disposed.
            bool flag = false;
            try {
                GSA_API.GSA_API_NativeMethods.CBeamThermalLoad_setThermalType(Wrapped(), Pellenex.Data.CBeamThermalLoad.ThermalType.UNIFORM_AXIAL);
                this.EntityType = GsaAPI.EntityType.Element;
                this.EntityList = "";
                flag = true;
            } finally {
                if (!flag) {
                    Dispose(disposing: true);
                }
            }
        }
        internal unsafe BeamThermalLoad(Pellenex.Data.CBeamThermalLoad* load, object owner)
            : base(load, owner) {
        }
        /// <summary>
        /// Name
        /// </summary>
        public unsafe string Name {
            get {
                string result = new string(CLI.GetString.fromAr((ATL.AtlBlock8*)GSA_API.GSA_API_NativeMethods.NamedEntity_getName((Pellenex.NamedEntity*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
        }
        /// <summary>
		/// Entity type
		/// </summary>
		public unsafe EntityType EntityType {
            get {
                EntityType result = Convert.EntityTypeFromAniJapi(GSA_API.GSA_API_NativeMethods.CEntityList_getType(GSA_API.GSA_API_NativeMethods.CLoadBase_getEntityList((Pellenex.Data.CLoadBase*)Wrapped())));
                System.GC.KeepAlive(this);
                return result;
            }
            set { CheckEditability(); Pellenex.CList.SetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), Module1.bss(value)); System.GC.KeepAlive(this); }
        }
        /// <summary>
        /// Case
        /// </summary>
        public unsafe int Case {
            get {
                int result = GSA_API.GSA_API_NativeMethods.CLoadBase_getCase((Pellenex.Data.CLoadBase*)Wrapped());
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CLoadBase_setCase((Pellenex.Data.CLoadBase*)Wrapped(), value);
                System.GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Uniform temperature
        /// </summary>
        public unsafe double UniformTemperature {
            get {
                // Index 0 of the native thermal values holds the uniform temperature.
                double result = GSA_API.GSA_API_NativeMethods.CBeamThermalLoad_getValue(Wrapped(), 0);
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CBeamThermalLoad_setValue(Wrapped(), 0, value);
                System.GC.KeepAlive(this);
            }
        }
    }
    /// <summary>
    /// Immutable after construction. The internal constructor gives empty name and definition
    /// instead of null, which fits the non-nullable fields.
    /// </summary>
    public class CombinationCase {
#nullable enable
        /// <summary>
        /// The name of the combination case
        /// </summary>
        internal string _name;

        /// <summary>
        /// The combination case definition.
        /// </summary>
        internal string _definition;

        /// <summary>
        /// Constructor for a combination case
        /// </summary>
        public CombinationCase(string name, string definition) {
            _name = name;
            _definition = definition;
        }

        /// <summary>
        /// Constructor for an empty combination case
        /// </summary>
        internal CombinationCase() {
            _name = "";
            _definition = "";
        }

        /// <summary>
        /// The name of the combination case
        /// </summary>
        public string Name => _name;

        /// <summary>
        /// The combination case definition
        /// </summary>
        public string Definition => _definition;
#nullable disable
    }
    /// <summary>
    /// Results from an analysis combination case
    /// </summary>
    public partial class CombinationCaseResult {
        /// <summary>
        /// Holds the owning model so the data API pointer stays backed by a live model while this
        /// result object is in use.
        /// </summary>
        private Model m_owner;
        /// <summary>
        /// The id of the combination case for which the results are extracted from the model
        /// </summary>
        private int combinationCaseId;

        /// <summary>
        /// A pointer to the data api
        /// </summary>
        private unsafe Pellenex.DataApi* m_pDataApi;

        /// <summary>
		/// Creates a result command for a specific combination case
		/// </summary>
		internal unsafe CombinationCaseResult(int combinationCaseId, Pellenex.DataApi* pDataApi, Model owner) {
            m_owner = owner;
            this.combinationCaseId = combinationCaseId;
            m_pDataApi = pDataApi;
        }
        
        /// <summary>
        /// Converts an optional axis id to the value passed on: the given id, or -10 when none is
        /// given. For example, null gives -10 and 3 gives 3.
        /// </summary>
        internal int AxisId(System.Nullable<int> axisId) {
            int result;
            if (axisId.HasValue) {
                result = axisId.Value;
            } else {
                result = -10;
            }
            System.GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// To be made obsolete
        /// </summary>
        [System.Obsolete("This method is obsolete. Use direct Element1d result methods instead.")]
        public System.Collections.ObjectModel.ReadOnlyDictionary<int, System.Collections.ObjectModel.ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, System.Collections.ObjectModel.ReadOnlyCollection<double> positions) {
            // Forwards to the three-argument overload with true as the last argument.
            return Element1DResults(elementList, positions, true);
        }
        /// <summary>
        /// To be made obsolete
        /// </summary>
        [System.Obsolete("This method is obsolete. Use direct Element1d result methods instead.")]
        public System.Collections.ObjectModel.ReadOnlyDictionary<int, System.Collections.ObjectModel.ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, int positionCount) {
            return Element1DResults(elementList, positionCount, true);
        }


        /// <summary>
        /// Get Assembly Forces and Moments
        /// </summary>
        /// <param name="entityList">Entity list to get results for, e.g. "1 4 to 6 12 14"</param>
        /// <param name="axisId">Axis system to get results for</param>
        /// <returns>Forces and Moments with 6 values per entity</returns>
        public System.Collections.ObjectModel.ReadOnlyDictionary<int, System.Collections.ObjectModel.ReadOnlyCollection<System.Collections.ObjectModel.ReadOnlyCollection<AssemblyResult>>> AssemblyForcesAndMoments(string entityList, [System.Runtime.InteropServices.Optional] System.Nullable<int> axisId) {
            // Both assembly methods share one extractor and differ only in the data reference:
            // forces here, displacements below.
            return AssemblyResults(entityList, Pellenex.Results.DataReference.FORCES, axisId);
        }

        /// <summary>
        /// Get Assembly Displacements
        /// </summary>
        /// <param name="entityList">Entity list to get results for, e.g. "1 4 to 6 12 14"</param>
        /// <param name="axisId">Axis system to get results for</param>
        /// <returns>Displacements per entity</returns>
        public System.Collections.ObjectModel.ReadOnlyDictionary<int, System.Collections.ObjectModel.ReadOnlyCollection<System.Collections.ObjectModel.ReadOnlyCollection<AssemblyResult>>> AssemblyDisplacements(string entityList, [System.Runtime.InteropServices.Optional] System.Nullable<int> axisId) {
            return AssemblyResults(entityList, Pellenex.Results.DataReference.DISPLACEMENTS, axisId);
        }

    }
    /// <summary>
    /// Compression Spring Property
    /// </summary>
    public class CompressionSpringProperty : SpringProperty {
        
        /// <summary>
		/// Constructor for a compression spring property
		/// </summary>
		public CompressionSpringProperty()
            : base(Pellenex.Data.SpringType.COMPRESSION) {
        }

        /// <summary>
        /// As with axial springs, stiffness is kept in the X slot, but the stamped spring type is
        /// compression.
        /// </summary>
        internal unsafe CompressionSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner)
            : base(springProp, owner, Pellenex.Data.SpringType.COMPRESSION) {
        }

        /// <summary>
        /// Stiffness
        /// </summary>
        public unsafe double Stiffness {
            get {
                // Compression stiffness uses the same X-direction slot as axial stiffness.
                double result = GSA_API.GSA_API_NativeMethods.CSpringProp_getStiffness(Wrapped(), Pellenex.Direction.X);
                System.GC.KeepAlive(this);
                return result;
            }
            set {
                GSA_API.GSA_API_NativeMethods.CSpringProp_setStiffness(Wrapped(), Pellenex.Direction.X, value);
                System.GC.KeepAlive(this);
            }
        }
    }

}
