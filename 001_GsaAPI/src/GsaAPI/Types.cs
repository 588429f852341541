// The API's own value types, enums and helpers that the other files name and no file holds.
using System;

namespace GsaAPI
{
  public enum BasicOffset { Bottom, BottomLeft, BottomRight, Centroid, Left, Right, Top, TopLeft, TopRight }
  public enum Element2DLayer { }
  public enum MaterialType { }
  public enum MemberType { }
  public enum MeshMode2d { }
  public enum NumberType { Engineering, Scientific }
  public enum OutputTable { }
  public enum Prop2DModifierOptionType { BY, TO }
  public enum Property2D_Type { LOAD = 1 }
  public enum Property3D_Type { }
  public enum RotationalRestraint { Full, None, Partial }
  public enum SectionModifierOptionType { BY }
  public enum SectionModifierStressType { }
  public enum StandardAxis { }
  public enum SteelDesignObjective { }
  public enum StrainUnit { }
  public enum StressUnit { }
  public enum SupportType { }
  public enum TemperatureUnit { }
  // UiUnits stores a medium or long time unit one step down and value 0 as Second: Second is 0 and Millisecond 1.
  public enum TimeUnit { Second, Millisecond, Year }
  public enum TorsionalRestraint { Friction, Full, None, Partial }
  public enum TranslationalRestraint { Full, None }
  public enum VelocityUnit { }

  public struct Tensor2 { }
  public struct Tensor3 { }
  internal struct StressResult1d { }

  /// <summary>The model that owns what it hands out.</summary>
  public class Model { }

  /// <summary>Base of the objects that the API may edit.</summary>
  public class SidAblility
  {
    internal void CheckEditability()
    {
    }
  }

  /// <summary>Six release flags, one per direction.</summary>
  public class Bool6
  {
    public Bool6(bool x, bool y, bool z, bool xx, bool yy, bool zz)
    {
      X = x; Y = y; Z = z; XX = xx; YY = yy; ZZ = zz;
    }

    public bool X { get; }
    public bool Y { get; }
    public bool Z { get; }
    public bool XX { get; }
    public bool YY { get; }
    public bool ZZ { get; }
  }

  /// <summary>A copy of a native 2D position.</summary>
  public class Vector2
  {
    internal unsafe Vector2(Pellenex.Geometry.CVector2d* vector)
    {
      X = vector->GetX();
      Y = vector->GetY();
    }

    public double X { get; }
    public double Y { get; }
  }

  /// <summary>A native 3D vector that its owner holds; reads and writes go to the owner's data.</summary>
  public unsafe class Vector3
  {
    private readonly object m_owner;
    private readonly Pellenex.Geometry.CVector3d* m_pWrapped;

    internal Vector3(Pellenex.Geometry.CVector3d* vector, object owner)
    {
      m_pWrapped = vector;
      m_owner = owner;
    }

    public double X
    {
      get { double value = m_pWrapped->GetX(); GC.KeepAlive(m_owner); return value; }
      set { (m_owner as SidAblility)?.CheckEditability(); m_pWrapped->SetX(value); GC.KeepAlive(m_owner); }
    }

    public double Y
    {
      get { double value = m_pWrapped->GetY(); GC.KeepAlive(m_owner); return value; }
      set { (m_owner as SidAblility)?.CheckEditability(); m_pWrapped->SetY(value); GC.KeepAlive(m_owner); }
    }

    public double Z
    {
      get { double value = m_pWrapped->GetZ(); GC.KeepAlive(m_owner); return value; }
      set { (m_owner as SidAblility)?.CheckEditability(); m_pWrapped->SetZ(value); GC.KeepAlive(m_owner); }
    }
  }

  /// <summary>The modifier of a 3D property, held by the property.</summary>
  public unsafe class Prop3DModifier
  {
    private readonly Pellenex.Data.CProp3dMod* m_pWrapped;

    internal Prop3DModifier(Pellenex.Data.CProp3dMod* modifier)
    {
      m_pWrapped = modifier;
    }
  }

  /// <summary>Colour and entity conversions between the API and the engine.</summary>
  internal static class Convert
  {
    // A COLORREF holds red in the low byte, then green, then blue.
    internal static uint ColourRGBToCOLORREF(ValueType colour)
    {
      System.Drawing.Color c = (System.Drawing.Color)colour;
      return (uint)(c.R | (c.G << 8) | (c.B << 16));
    }

    internal static unsafe ValueType COLORREFtoColour(uint* colour)
    {
      uint value = *colour;
      return System.Drawing.Color.FromArgb((int)(value & 0xFF), (int)((value >> 8) & 0xFF), (int)((value >> 16) & 0xFF));
    }

    internal static EntityType ToEntityType(Pellenex.SelType type)
    {
      return Module1.bst(type);
    }
  }
}
