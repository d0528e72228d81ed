// Namespaces that callers import but take no type from; a namespace is only seen with a type in it.
namespace ALTEVO.Core.Paging { internal static class NamespaceMarker { } }
namespace ALTEVO.Core.Paging.Contracts.Sorting { internal static class NamespaceMarker { } }
namespace ALTEVO.Core.Paging.Contracts.Extensions { internal static class NamespaceMarker { } }
