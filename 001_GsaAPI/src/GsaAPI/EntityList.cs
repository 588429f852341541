using System;

namespace GsaAPI
{
  /// <summary>
  /// Named list of entities of one type, given by a text definition.
  /// </summary>
  public struct EntityList
  {
    public String Name;
    public EntityType Type;
    public String Definition;
  }
}
