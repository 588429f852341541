namespace GsaAPI
{
/// <summary>
/// The last member is explicitly 5, leaving 3 and 4 unused.
/// </summary>
public enum ExcitationMethod
{
    SelfExcitation,
    FullExcitationRigorous,
    FullExcitationFast,
    FullExcitationFastExcludingResponseNode = 5
}
}
