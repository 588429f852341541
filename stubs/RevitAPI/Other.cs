// Stand-in for the Revit API namespaces beside DB (Structure, ExtensibleStorage, Creation,
// ApplicationServices, UI, Attributes): Revit is not to be had here. Only what the add-in calls.
using System;
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;

namespace Autodesk.Revit.DB.Structure
{
    public enum StructuralType { NonStructural, Beam, Brace, Column, Footing, UnknownFraming }
    public enum StructuralMaterialType { Undefined, Steel, Concrete, PrecastConcrete, Wood, Other, Aluminum }
    public enum StructuralWallUsage { NonBearing, Bearing, Shear, Combined }
    public enum ZJustification { Top, Center, Origin, Bottom }
    public enum AnalyticalCurveSelector { WholeCurve, StartPoint, EndPoint }
    public enum LoadOrientTo { Project, WorkPlane, HostLocalCoordinateSystem }

    /// <summary>The analytical line of a column or beam: its curve, ends and parameters.</summary>
    public class AnalyticalModel
    {
        /// <summary>The analytical line of a column or beam, which follows where the element stands.</summary>
        public AnalyticalModel(Func<Curve> curve) { curveOf = curve; }
        /// <summary>The analytical surface of a floor or wall.</summary>
        public AnalyticalModel(GeometryElement surface) { surfaceGeometry = surface; }
        readonly GeometryElement surfaceGeometry;
        readonly Func<Curve> curveOf;
        public Curve Curve => curveOf?.Invoke();
        public bool IsSingleCurve() => Curve != null;
        public Curve GetCurve() => Curve;
        public bool CanHaveRigidLinks() => false;
        public Curve GetRigidLink(AnalyticalModelSelector selector) => null;
        public GeometryElement Geometry(Options options)
        {
            if (surfaceGeometry != null) return surfaceGeometry;
            var g = new GeometryElement(); g.Items.Add(Curve); return g;
        }
        public Parameter Parameter(BuiltInParameter p) => null;
    }
    public class AnalyticalModelSelector
    {
        public AnalyticalModelSelector(Curve curve, AnalyticalCurveSelector selector) { Curve = curve; CurveSelector = selector; }
        public AnalyticalModelSelector(Curve curve) { Curve = curve; }
        public Curve Curve { get; }
        public AnalyticalCurveSelector CurveSelector { get; set; }
    }

    public class LoadBase : Element
    {
        public XYZ ForceVector { get; set; } = XYZ.Zero;
        public XYZ ForceVector1 { get => ForceVector; set => ForceVector = value; }
        public XYZ ForceVector2 { get; set; } = XYZ.Zero;
        public XYZ ForceVector3 { get; set; } = XYZ.Zero;
        public bool IsProjected { get; set; }
        public LoadOrientTo OrientTo { get; set; }
        public ElementId LoadCaseId { get; set; } = ElementId.InvalidElementId;
    }
    public class AreaLoad : LoadBase
    {
        public List<CurveLoop> Loops { get; } = new List<CurveLoop>();
        public IList<CurveLoop> GetLoops() => Loops;
    }
    public class LineLoad : LoadBase
    {
        public XYZ StartPoint { get; set; } = XYZ.Zero;
        public XYZ EndPoint { get; set; } = XYZ.Zero;
    }
    public class PointLoad : LoadBase
    {
        public XYZ Point { get; set; } = XYZ.Zero;
    }
    public class LoadCase : Element
    {
        public ElementId NatureId { get; set; } = ElementId.InvalidElementId;
        public int Number { get; set; }
    }
    public class LoadNature : Element { }
}

namespace Autodesk.Revit.DB.ExtensibleStorage
{
    public enum ContainerType { Simple, Array, Map }

    public class Field
    {
        internal Field(string name, ContainerType c) { FieldName = name; ContainerType = c; }
        public string FieldName { get; }
        public ContainerType ContainerType { get; }
    }

    /// <summary>A schema registered for the session: its fields by name.</summary>
    public class Schema
    {
        internal static readonly Dictionary<Guid, Schema> Registered = new Dictionary<Guid, Schema>();
        internal readonly List<Field> Fields = new List<Field>();
        internal Schema(Guid g) { GUID = g; }
        public Guid GUID { get; }
        public static Schema Lookup(Guid g) => Registered.TryGetValue(g, out var s) ? s : null;
        public Field GetField(string name) => Fields.FirstOrDefault(f => f.FieldName == name);
        public static void EraseSchemaAndAllEntities(Schema s, bool overrideWriteAccess) { Registered.Remove(s.GUID); }
    }

    public class SchemaBuilder
    {
        readonly Guid guid;
        readonly List<Field> fields = new List<Field>();
        public SchemaBuilder(Guid g) { guid = g; }
        public SchemaBuilder SetSchemaName(string n) => this;
        public Field AddArrayField(string n, Type t) { var f = new Field(n, ContainerType.Array); fields.Add(f); return f; }
        public Schema Finish() { var s = new Schema(guid); s.Fields.AddRange(fields); Schema.Registered[guid] = s; return s; }
    }

    /// <summary>Values of one schema's fields, as stored on an element.</summary>
    public class Entity
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>();
        public Entity() { }
        public Entity(Schema s) { Schema = s; }
        public Schema Schema { get; }
        public bool IsValid() => Schema != null;
        public T Get<T>(Field f) => Values.TryGetValue(f.FieldName, out var v) ? (T)v : default(T);
        public T Get<T>(string name) => Values.TryGetValue(name, out var v) ? (T)v : default(T);
        public void Set<T>(Field f, T v) { Values[f.FieldName] = v; }
        public void Set<T>(string name, T v) { Values[name] = v; }
        public void Clear(Field f) { Values.Remove(f.FieldName); }
    }

    public class DataStorage : Element
    {
        public static DataStorage Create(Document doc) => doc.Add(new DataStorage());
    }
}

namespace Autodesk.Revit.Creation
{
    /// <summary>Makes new elements in the document.</summary>
    public class Document
    {
        readonly DB.Document doc;
        internal Document(DB.Document d) { doc = d; }

        FamilyInstance Instance(FamilySymbol symbol, Level level, DB.Structure.StructuralType type, Location loc)
        {
            var cat = type == DB.Structure.StructuralType.Column ? BuiltInCategory.OST_StructuralColumns : BuiltInCategory.OST_StructuralFraming;
            var fi = new FamilyInstance { Symbol = symbol, StructuralType = type, Location = loc, LevelId = level?.Id ?? ElementId.InvalidElementId, Category = DB.Category.All[cat] };
            doc.Add(fi);
            fi.AnalyticalModel = new DB.Structure.AnalyticalModel(() => fi.Location is LocationPoint ? ColumnLine(fi) : ((LocationCurve)fi.Location).Curve);
            if (type == DB.Structure.StructuralType.Column)
            {
                fi.AddParameter(BuiltInParameter.FAMILY_BASE_LEVEL_PARAM, StorageType.ElementId, fi.LevelId);
                fi.AddParameter(BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM, StorageType.Double, 0.0);
                fi.AddParameter(BuiltInParameter.FAMILY_TOP_LEVEL_PARAM, StorageType.ElementId, fi.LevelId);
                // a new column stands 10 ft above its level until its top is set
                fi.AddParameter(BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM, StorageType.Double, loc is LocationPoint ? 10.0 : 0.0);
            }
            else
            {
                fi.AddParameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM, StorageType.ElementId, fi.LevelId);
                fi.AddParameter(BuiltInParameter.Z_JUSTIFICATION, StorageType.Integer, (int)DB.Structure.ZJustification.Top);
            }
            return fi;
        }
        public FamilyInstance NewFamilyInstance(Curve curve, FamilySymbol symbol, Level level, DB.Structure.StructuralType type) =>
            Instance(symbol, level, type, new LocationCurve(curve));
        public FamilyInstance NewFamilyInstance(XYZ point, FamilySymbol symbol, Level level, DB.Structure.StructuralType type) =>
            Instance(symbol, level, type, new LocationPoint(point));

        /// <summary>A column placed at a point spans its base level plus base offset to its top level plus top offset.</summary>
        static Curve ColumnLine(FamilyInstance fi)
        {
            double Z(BuiltInParameter level, BuiltInParameter offset) =>
                ((fi.Document.GetElement(fi.get_Parameter(level).AsElementId()) as Level)?.Elevation ?? 0) + fi.get_Parameter(offset).AsDouble();
            var p = ((LocationPoint)fi.Location).Point;
            return Line.CreateBound(new XYZ(p.X, p.Y, Z(BuiltInParameter.FAMILY_BASE_LEVEL_PARAM, BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM)),
                new XYZ(p.X, p.Y, Z(BuiltInParameter.FAMILY_TOP_LEVEL_PARAM, BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM)));
        }

        public Floor NewFloor(CurveArray profile, FloorType type, Level level, bool structural)
        {
            var f = new Floor { Profile = profile, FloorType = type, LevelId = level.Id, Category = DB.Category.All[BuiltInCategory.OST_Floors] };
            doc.Add(f);
            f.AddParameter(BuiltInParameter.FLOOR_PARAM_IS_STRUCTURAL, StorageType.Integer, structural ? 1 : 0);
            f.AddParameter(BuiltInParameter.FLOOR_ATTR_THICKNESS_PARAM, StorageType.Double, type?.Parameter(BuiltInParameter.FLOOR_ATTR_THICKNESS_PARAM)?.AsDouble() ?? 0.0);
            f.AnalyticalModel = new DB.Structure.AnalyticalModel(GeometryElement.Surface(profile.Cast<Curve>().Select(c => c.GetEndPoint(0)).ToList()));
            return f;
        }
        public Opening NewOpening(Element host, CurveArray profile, bool perpendicular) => doc.Add(new Opening { Location = null });
        public Opening NewOpening(Wall wall, XYZ p1, XYZ p2) => doc.Add(new Opening { Location = new LocationCurve(Line.CreateBound(p1, p2)) });
    }

    public class Application
    {
        public Options NewGeometryOptions() => new Options();
        public CategorySet NewCategorySet() => new CategorySet();
        public InstanceBinding NewInstanceBinding(CategorySet c) => new InstanceBinding(c);
    }
}

namespace Autodesk.Revit.ApplicationServices
{
    public class Application
    {
        public Creation.Application Create { get; } = new Creation.Application();
        /// <summary>Family library folders by name.</summary>
        public Dictionary<string, string> LibraryPaths { get; } = new Dictionary<string, string>();
        public IDictionary<string, string> GetLibraryPaths() => LibraryPaths;
        public string SharedParametersFilename { get; set; } = "";
        readonly Dictionary<string, DefinitionFile> sharedFiles = new Dictionary<string, DefinitionFile>();
        public DefinitionFile OpenSharedParameterFile()
        {
            if (string.IsNullOrEmpty(SharedParametersFilename)) return null;
            if (!sharedFiles.TryGetValue(SharedParametersFilename, out var f)) sharedFiles[SharedParametersFilename] = f = new DefinitionFile();
            return f;
        }
    }
}

namespace Autodesk.Revit.UI
{
    public enum Result { Failed = -1, Succeeded = 0, Cancelled = 1 }

    public interface IExternalCommand
    {
        Result Execute(ExternalCommandData commandData, ref string message, ElementSet elements);
    }

    public class ExternalCommandData
    {
        public UIApplication Application { get; set; }
    }

    public class UIApplication
    {
        public UIApplication(ApplicationServices.Application app, DB.Document doc) { Application = app; ActiveUIDocument = new UIDocument(doc); }
        public ApplicationServices.Application Application { get; }
        public UIDocument ActiveUIDocument { get; }
    }

    public class UIDocument
    {
        public UIDocument(DB.Document doc) { Document = doc; }
        public DB.Document Document { get; }
        public Selection.Selection Selection { get; } = new Selection.Selection();
    }
}

namespace Autodesk.Revit.UI.Selection
{
    public class Selection
    {
        public List<ElementId> Ids { get; } = new List<ElementId>();
        public ICollection<ElementId> GetElementIds() => Ids;
    }
}

namespace Autodesk.Revit.Attributes
{
    public enum TransactionMode { Automatic, Manual, ReadOnly }
    public enum RegenerationOption { Automatic, Manual }
    public enum JournalingMode { UsingCommandData, NoCommandData }
    [AttributeUsage(AttributeTargets.Class)] public class TransactionAttribute : Attribute { public TransactionAttribute(TransactionMode m) { Mode = m; } public TransactionMode Mode { get; } }
    [AttributeUsage(AttributeTargets.Class)] public class RegenerationAttribute : Attribute { public RegenerationAttribute(RegenerationOption o) { Option = o; } public RegenerationOption Option { get; } }
    [AttributeUsage(AttributeTargets.Class)] public class JournalingAttribute : Attribute { public JournalingAttribute(JournalingMode m) { Mode = m; } public JournalingMode Mode { get; } }
}
