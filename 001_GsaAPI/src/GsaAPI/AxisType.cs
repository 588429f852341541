namespace GsaAPI
{
/// <summary>
/// Kind of coordinate axis system; UNDEF is zero.
/// </summary>
public enum AxisType
{
	UNDEF,
	CARTESIAN,
	CYLINDRICAL,
	SPHERICAL
}
}
