namespace GsaAPI {
/// <summary>
/// Each value is a single choice; values are consecutive.
/// </summary>
public enum DisplayMethodFor1d
{
	Off = 0,
	Line = 1,
	OutLine = 2,
	Filled = 3,
	OutLineFilled = 4,
	OutLineFilledBackGround = 5
}
} // namespace GsaAPI
