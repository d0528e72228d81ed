// Namespace a caller imports with nothing taken from it.
namespace ALTEVO.DataService.Primitives.v2.Model { internal static class NamespaceMarker { } }
