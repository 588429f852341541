using GsaAPI;

internal partial class Module1
{
    /// <summary>
    /// Maps a public entity kind to the engine's selection kind one-to-one. Any value outside the
    /// six named kinds, such as an integer cast to the enum, throws ArgumentException.
    /// </summary>
    internal static Pellenex.SelType bss(GsaAPI.EntityType type)
    {
        switch (type)
        {
            case EntityType.Undefined:
                return Pellenex.SelType.Undefined;

            case EntityType.Node:
                return Pellenex.SelType.Node;

            case EntityType.Element:
                return Pellenex.SelType.Element;

            case EntityType.Member:
                return Pellenex.SelType.Member;

            case EntityType.Case:
                return Pellenex.SelType.Case;

            case EntityType.Assembly:
                return Pellenex.SelType.Assembly;

            default:
                throw new System.ArgumentException("Invalid EntityType EntityList");
        }
    }

    /// <summary>
    /// Inverse of bss; the two must stay in step, so a kind added to one switch needs a matching
    /// case in the other or round-trips will throw.
    /// </summary>
    internal static GsaAPI.EntityType bst(Pellenex.SelType type)
    {
        switch (type)
        {
            case Pellenex.SelType.Undefined:
                return EntityType.Undefined;

            case Pellenex.SelType.Node:
                return EntityType.Node;

            case Pellenex.SelType.Element:
                return EntityType.Element;

            case Pellenex.SelType.Member:
                return EntityType.Member;

            case Pellenex.SelType.Case:
                return EntityType.Case;

            case Pellenex.SelType.Assembly:
                return EntityType.Assembly;

            default:
                throw new System.ArgumentException("Invalid EntityType EntityList");
        }
    }
}
