namespace GsaAPI {
/// <summary>
/// Values other than Off are powers of two, so they can be combined as flags.
/// </summary>
public enum DisplayMethodFor3d
{
	Off = 0,
	OutLine = 1,
	Solid = 2,
	Edge = 4
}
} // namespace GsaAPI
