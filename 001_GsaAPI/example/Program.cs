// Creates a node, an element, a 2D property, a beam load, an edge load and a spring property through the GsaAPI
// object model, sets their values, and prints what reads back. The load's entity type goes to the engine's selection type and back.
using System;
using GsaAPI;

internal static class Program
{
  private static void Main()
  {
    var node = new Node();
    node.Position.X = 1.5;
    node.Position.Y = 2.0;
    node.Position.Z = -3.25;
    node.AxisProperty = 2;
    Console.WriteLine($"Node: position ({node.Position.X}, {node.Position.Y}, {node.Position.Z}), axis {node.AxisProperty}");

    var element = new Element();
    element.Property = 4;
    element.Group = 7;
    element.OrientationAngle = 30.0;
    Console.WriteLine($"Element: property {element.Property}, group {element.Group}, orientation angle {element.OrientationAngle}");

    var property = new Prop2D();
    property.AxisProperty = 1;
    property.MaterialGradeProperty = 5;
    Console.WriteLine($"2D property: axis {property.AxisProperty}, material grade {property.MaterialGradeProperty}");
    property.Type = Property2D_Type.LOAD;
    Console.WriteLine($"2D property set to {property.Type} sits on axis {property.AxisProperty}");

    var load = new BeamLoad();
    load.Case = 3;
    load.EntityList = "1 2 5";
    Console.WriteLine($"Beam load: case {load.Case}, type {load.Type}, entities {load.EntityType} \"{load.EntityList}\"");
    load.EntityType = EntityType.Member;
    Console.WriteLine($"Beam load entity type set to Member reads back {load.EntityType}");

    var edge = new EdgeLoad(1.5, 2.5);
    edge.Case = 2;
    edge.Edge = 3;
    edge.Direction = Direction.Z;
    Console.WriteLine($"Edge load: case {edge.Case}, edge {edge.Edge}, direction {edge.Direction}, values {edge.ValueAtEnd1} to {edge.ValueAtEnd2}");

    var spring = new AxialSpringProperty();
    spring.Stiffness = 1200.0;
    spring.DampingRatio = 0.05;
    Console.WriteLine($"Axial spring: stiffness {spring.Stiffness}, damping ratio {spring.DampingRatio}");
  }
}
