/*
 * Contract that supplies versioned assemblies and decides, per assembly, whether its referenced
 * assemblies are shown.
 */
using System.Reflection;

namespace ALTEVO.Core.ApiController.HealthChecks;

public interface IComponentVersionHealthCheckAssemblyProvider
{
    IEnumerable<Assembly> GetVersionedAssemlies();

    bool ShowReferencedAssemblies(Assembly assembly);
}
