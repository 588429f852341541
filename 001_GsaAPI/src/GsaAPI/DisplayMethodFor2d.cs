namespace GsaAPI {
/// <summary>
/// Values other than Off are powers of two, so they can be combined as flags.
/// </summary>
public enum DisplayMethodFor2d
{
	Off = 0,
	OutLine = 1,
	Solid = 2,
	Thickness = 4,
	Edge = 8
}
} // namespace GsaAPI
