// Namespaces that callers import but take no type from; a namespace is only seen with a type in it.
namespace ALTEVO.Core.ApiConnector.Exceptions { internal static class NamespaceMarker { } }
namespace ALTEVO.Core.ApiConnector.Models { internal static class NamespaceMarker { } }
namespace ALTEVO.Core.ApiConnector.Contracts { internal static class NamespaceMarker { } }
namespace ALTEVO.Core.ApiConnector.Connector { internal static class NamespaceMarker { } }
