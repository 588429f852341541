namespace GsaAPI
{
/// <summary>
/// Length unit; member order sets the numeric values, from zero.
/// </summary>
public enum LengthUnit
{
	Meter,
	Centimeter,
	Millimeter,
	Foot,
	Inch
}
}
