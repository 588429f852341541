// Stand-in for the IDEA StatiCa open model (IOM) library, which no package serves: plain classes
// holding what the link writes (points, materials, cross-sections, members, connection points,
// the combination and the internal forces), saved to and read from XML files.
using IdeaRS.OpenModel.Connection;
using IdeaRS.OpenModel.CrossSection;
using IdeaRS.OpenModel.Geometry3D;
using IdeaRS.OpenModel.Loading;
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace IdeaRS.OpenModel
{
    public enum CrossSectionConversionTable
    {
        NoUsed,
        SCIA,
    }

    public class OriginSettings
    {
        public CrossSectionConversionTable CrossSectionConversionTable { get; set; }
        public string ProjectName { get; set; }
        public string Author { get; set; }
        public string ProjectDescription { get; set; }
    }

    /// <summary>A straight element between two points, with the eccentricity of each end.</summary>
    public class Element1D
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public int BeginNode { get; set; }
        public int EndNode { get; set; }
        public int CrossSection { get; set; }
        public Vector3D EccentricityBegin { get; set; }
        public Vector3D EccentricityEnd { get; set; }
    }

    public class Member1D
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public List<int> Elements1D { get; set; } = new List<int>();
    }

    static class Xml
    {
        public static void Save<T>(T value, string path)
        {
            using (var writer = new StreamWriter(path))
            {
                new XmlSerializer(typeof(T)).Serialize(writer, value);
            }
        }

        public static T Load<T>(string path)
        {
            using (var reader = new StreamReader(path))
            {
                return (T)new XmlSerializer(typeof(T)).Deserialize(reader);
            }
        }
    }

    public class OpenModel
    {
        public OriginSettings OriginSettings { get; set; }
        public List<Point3D> Point3D { get; set; } = new List<Point3D>();
        [XmlArrayItem(typeof(Material.MatSteelEc2))]
        public List<Material.Material> Material { get; set; } = new List<Material.Material>();
        public List<CrossSectionParameter> CrossSection { get; set; } = new List<CrossSectionParameter>();
        public List<Element1D> Element1D { get; set; } = new List<Element1D>();
        public List<Member1D> Member1D { get; set; } = new List<Member1D>();
        public List<ConnectionPoint> ConnectionPoint { get; set; } = new List<ConnectionPoint>();
        public List<CombiInput> CombiInput { get; set; } = new List<CombiInput>();

        public void SaveToXmlFile(string fileName) => Xml.Save(this, fileName);

        public static OpenModel LoadFromXmlFile(string fileName) => Xml.Load<OpenModel>(fileName);
    }
}

namespace IdeaRS.OpenModel.Geometry3D
{
    public class Point3D
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }

    public class Vector3D
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }
}

namespace IdeaRS.OpenModel.Geometry2D
{
    public class Point2D
    {
        public double X { get; set; }
        public double Y { get; set; }
    }
}

namespace IdeaRS.OpenModel.Material
{
    public abstract class Material
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public double E { get; set; }
        public double G { get; set; }
        public double Poisson { get; set; }
        public double UnitMass { get; set; }
        public double SpecificHeat { get; set; }
        public double ThermalExpansion { get; set; }
        public double ThermalConductivity { get; set; }
    }

    public class MatSteel : Material
    {
        public double fy { get; set; }
        public double fu { get; set; }
        public double fy40 { get; set; }
        public double fu40 { get; set; }
    }

    public class MatSteelEc2 : MatSteel
    {
    }
}

namespace IdeaRS.OpenModel.CrossSection
{
    /// <summary>A cross-section given by its profile name, or by named dimensions for a parametric shape.</summary>
    public class CrossSectionParameter
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public int Material { get; set; }
        public string Shape { get; set; }
        public List<Parameter> Parameters { get; set; } = new List<Parameter>();
    }

    public class Parameter
    {
        public string Name { get; set; }
        public double Value { get; set; }
    }
}

namespace IdeaRS.OpenModel.Connection
{
    public class ConnectionPoint
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public int Node { get; set; }
        public List<int> ConnectedMembers { get; set; } = new List<int>();
    }
}

namespace IdeaRS.OpenModel.Loading
{
    public class CombiInput
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }
}

namespace IdeaRS.OpenModel.Result
{
    public class ResultOfInternalForces
    {
        public double N { get; set; }
        public double Qy { get; set; }
        public double Qz { get; set; }
        public double Mx { get; set; }
        public double My { get; set; }
        public double Mz { get; set; }
    }

    /// <summary>Internal forces of a member at the end (0 or 1) that meets a connection.</summary>
    public class ResultOnMember
    {
        public int Member { get; set; }
        public int End { get; set; }
        public string LoadCase { get; set; }
        public ResultOfInternalForces Forces { get; set; }
    }

    /// <summary>Forces of the members meeting at a node, summed.</summary>
    public class ResultOnNode
    {
        public int Node { get; set; }
        public string LoadCase { get; set; }
        public ResultOfInternalForces Forces { get; set; }
    }

    public class OpenModelResult
    {
        public List<ResultOnMember> ResultOnMembers { get; set; } = new List<ResultOnMember>();
        public List<ResultOnNode> ResultOnNodes { get; set; } = new List<ResultOnNode>();

        public void SaveToXmlFile(string fileName) => Xml.Save(this, fileName);

        public static OpenModelResult LoadFromXmlFile(string fileName) => Xml.Load<OpenModelResult>(fileName);
    }
}

namespace IdeaStatiCa.Plugin
{
    /// <summary>The connection program that opens an IOM file, in the folder its installer registers.</summary>
    public static class ConnectionApplication
    {
        public const string ExeName = "IdeaConnection.exe";
    }
}
