using System;

namespace vc.cppcli.attributes.e {
  /// <summary>
  /// The constructor argument is ignored. AllowMultiple lets the assembly carry several of these
  /// attributes.
  /// </summary>
  [System.AttributeUsageAttribute(System.AttributeTargets.Assembly, AllowMultiple = true)]
  internal class CppInlineNamespaceAttribute : System.Attribute {
    public CppInlineNamespaceAttribute(string A_0) {
    }
  }
}
