/*
 * Checks with xUnit that values written through the GsaAPI wrappers read back unchanged from their
 * native objects. It also checks that new objects start from set defaults and keep separate state,
 * and that values the API rejects throw ArgumentException while the stored value stays as it was.
 * SelectionTypeMappingTests checks that the EntityType to SelType mapping in Module1 keeps each
 * name, that a round trip returns the same kind, and that unmatched values throw in both
 * directions.
 */
using System;
using GsaAPI;
using Xunit;

public class ObjectModelTests
{
  [Fact]
  public void NodePositionAndPropertiesReadBack()
  {
    var node = new Node();
    node.Position.X = 1.5;
    node.Position.Z = -3.25;
    node.AxisProperty = 2;
    Assert.Equal(1.5, node.Position.X);
    // Y was never written, so this checks that a new node's position starts at zero.
    Assert.Equal(0.0, node.Position.Y);
    Assert.Equal(-3.25, node.Position.Z);
    Assert.Equal(2, node.AxisProperty);
  }

  [Fact]
  public void TwoNodesKeepTheirOwnValues()
  {
    var first = new Node();
    var second = new Node();
    first.Position.X = 1.0;
    second.Position.X = 2.0;
    // Writing the second node after the first must not change the first, so the two native blocks
    // are distinct.
    Assert.Equal(1.0, first.Position.X);
    Assert.Equal(2.0, second.Position.X);
  }

  [Fact]
  public void ElementValuesReadBack()
  {
    var element = new Element();
    element.Property = 4;
    element.Group = 7;
    element.OrientationAngle = 30.0;
    Assert.Equal(4, element.Property);
    Assert.Equal(7, element.Group);
    Assert.Equal(30.0, element.OrientationAngle);
    var member = new Member { Type1D = ElementType.BAR };
    Assert.Equal(ElementType.BAR, member.Type1D);
    var panel = new LoadPanelElement { Property = 2, Group = 3, OrientationAngle = 15.0, IsDummy = true };
    Assert.Equal((2, 3, 15.0, true), (panel.Property, panel.Group, panel.OrientationAngle, panel.IsDummy));
  }

  [Fact]
  public void LoadSpringAndOutputSettingsReadBack()
  {
    var edge = new EdgeLoad(1.5, 2.5) { Case = 4, AxisProperty = -1, Direction = Direction.Y, Edge = 2 };
    Assert.Equal((4, -1, Direction.Y, 2, 1.5, 2.5), (edge.Case, edge.AxisProperty, edge.Direction, edge.Edge, edge.ValueAtEnd1, edge.ValueAtEnd2));
    var nodeLoad = new NodeLoad { Case = 2, AxisProperty = 1 };
    Assert.Equal((2, 1), (nodeLoad.Case, nodeLoad.AxisProperty));
    var area = new GridAreaLoad { IsProjected = true, PolyLineReference = 5 };
    var line = new GridLineLoad { IsProjected = true, PolyLineReference = 6 };
    Assert.Equal((true, 5, true, 6), (area.IsProjected, area.PolyLineReference, line.IsProjected, line.PolyLineReference));
    var gravity = new GravityLoad();
    gravity.Factor.Z = -1.0;
    Assert.Equal(-1.0, gravity.Factor.Z);

    var axial = new AxialSpringProperty { Stiffness = 1200.0, DampingRatio = 0.05 };
    var gap = new GapSpringProperty { Stiffness = 10.0, DampingRatio = 0.02 };
    Assert.Equal((1200.0, 0.05, 10.0, 0.02), (axial.Stiffness, axial.DampingRatio, gap.Stiffness, gap.DampingRatio));

    var spec = new OutputSpecification();
    // A new specification starts with the summary omitted, so this default is checked before it is
    // changed.
    Assert.True(spec.OmitSummary);
    spec.OmitSummary = false;
    spec.ByCase = true;
    spec.NumberOfForcePoints = 5;
    Assert.Equal((false, true, 5), (spec.OmitSummary, spec.ByCase, spec.NumberOfForcePoints));
    spec.Units.TimeMedium = TimeUnit.Year;
    Assert.Equal(TimeUnit.Year, spec.Units.TimeMedium);
    // Second is TimeUnit's zero value, the edge case of the shifted storage noted on that enum.
    spec.Units.TimeMedium = TimeUnit.Second;
    Assert.Equal(TimeUnit.Second, spec.Units.TimeMedium);
    Assert.Throws<ArgumentException>(() => spec.Units.TimeLong = TimeUnit.Millisecond);
  }

  [Fact]
  public void LoadPanelPropertyStaysOnTheGlobalAxis()
  {
    var property = new Prop2D();
    property.AxisProperty = 2;
    property.MaterialGradeProperty = 5;
    Assert.Equal(2, property.AxisProperty);
    Assert.Equal(5, property.MaterialGradeProperty);
    property.Type = Property2D_Type.LOAD;
    // Setting the LOAD type moves the axis from 2 to 0, and afterwards only 0 is accepted: 1
    // throws, while writing 0 again must not.
    Assert.Equal(0, property.AxisProperty);
    Assert.Throws<ArgumentException>(() => property.AxisProperty = 1);
    property.AxisProperty = 0;
  }

  [Fact]
  public void BeamLoadStartsUniformOnElementsAndKeepsItsList()
  {
    var load = new BeamLoad();
    Assert.Equal(BeamLoadType.UNIFORM, load.Type);
    Assert.Equal(EntityType.Element, load.EntityType);
    // A fresh beam load has an empty list, not null, so Equal against "" checks both.
    Assert.Equal("", load.EntityList);
    load.Case = 3;
    load.EntityList = "1 2 5";
    load.EntityType = EntityType.Member;
    Assert.Equal(3, load.Case);
    Assert.Equal("1 2 5", load.EntityList);
    Assert.Equal(EntityType.Member, load.EntityType);
  }

  [Fact]
  public void EachLoadKeepsItsOwnEntityList()
  {
    var first = new BeamLoad();
    var second = new BeamLoad();
    var face = new FaceLoad();
    first.EntityList = "1 2";
    second.EntityList = "7";
    second.EntityType = EntityType.Member;
    Assert.Equal("1 2", first.EntityList);
    // The second load's switch to Member must not carry over to the first, and a FaceLoad starts
    // at Element just as a BeamLoad does.
    Assert.Equal(EntityType.Element, first.EntityType);
    Assert.Equal(EntityType.Element, face.EntityType);
    Assert.Equal("", face.EntityList);
    face.EntityType = EntityType.Member;
    Assert.Equal(EntityType.Member, face.EntityType);
  }

  [Fact]
  public void NodeLoadRejectsADirectionOutsideTheSix()
  {
    var load = new NodeLoad();
    load.Direction = Direction.YY;
    Assert.Equal(Direction.YY, load.Direction);
    Assert.Throws<ArgumentException>(() => load.Direction = Direction.XY);
    // After the rejected XY the direction is still YY, so the check runs before anything is
    // written.
    Assert.Equal(Direction.YY, load.Direction);
  }

  [Fact]
  public void EndReleaseRejectsNegativeStiffness()
  {
    Assert.Throws<ArgumentException>(() => new EndReleaseEntry(-1.0));
    Assert.Equal(0.0, new EndReleaseEntry(0.0).stiffness);
  }

  [Fact]
  public void AMemberEndRestrainedAtTheBottomFlangeAloneIsValid()
  {
    // Arguments follow the constructor's order; only the seventh, the bottom flange lateral
    // restraint, is Full.
    var end = new MemberEndRestraint(RotationalRestraint.None, RotationalRestraint.None, RotationalRestraint.None, RotationalRestraint.None,
      TorsionalRestraint.None, TranslationalRestraint.None, TranslationalRestraint.Full, TranslationalRestraint.None, TranslationalRestraint.None);
    Assert.Equal(TranslationalRestraint.Full, end.BottomFlangeLateralRestraint);
    Assert.Equal(TranslationalRestraint.None, end.MinorAxisTranslationalRestraint);
  }
}

public class SelectionTypeMappingTests
{
  [Fact]
  public void EachEntityTypeMapsToItsSelectionTypeAndBack()
  {
    // Enum.GetValues walks every defined EntityType, so an entity kind with no matching SelType
    // fails here.
    foreach (EntityType type in Enum.GetValues(typeof(EntityType)))
    {
      Pellenex.SelType selection = Module1.bss(type);
      // The names must match as well as the round trip, so both enums spell each kind the same
      // way.
      Assert.Equal(type.ToString(), selection.ToString());
      Assert.Equal(type, Module1.bst(selection));
    }
  }

  [Fact]
  public void AnUnknownKindThrowsBothWays()
  {
    // The value 99 is cast in with no name check, and each direction must reject it with
    // ArgumentException.
    Assert.Throws<ArgumentException>(() => Module1.bss((EntityType)99));
    Assert.Throws<ArgumentException>(() => Module1.bst((Pellenex.SelType)99));
  }
}
