/*
 * Uses reflection to find the name of the integration process facade method whose first parameter
 * is a given type.
 */
using SYTANIA.NEO.CL.Morpheus.Integration.Interfaces;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Extensions;

public static class IntegrationExtension
{
    public static string GetIntegrationProcessMethodName(ILogger logger, Type type)
    {
        try
        {
            var baseFacadeType = typeof(IBaseIntegrationProcessFacade);

            // Scans every type in every loaded assembly and uses only the first public class that
            // implements IBaseIntegrationProcessFacade. First throws when there is no such class,
            // which lands in the catch. The parameter type must match exactly, so a method that
            // takes a base type of `type` is not picked.
            var method = AppDomain.CurrentDomain.GetAssemblies()
                .SelectMany(s => s.GetTypes())
                .Where(p => baseFacadeType.IsAssignableFrom(p) && p.IsClass && p.IsPublic).First().GetMethods()
                .FirstOrDefault(m =>
                    m.GetParameters().Count() > 0 && m.GetParameters()[0].ParameterType == type);

            if (method != null)
            {
                return method.Name;
            }
        }
        catch (Exception ex)
        {
            logger.LogError(ex, "Exception while looking for method for '{0}' parameter in '{1}'", type.Name,
                nameof(IBaseIntegrationProcessFacade));
        }

        throw new ApplicationException(
            $"Exception while looking for method for '{type.Name}' parameter in '{nameof(IBaseIntegrationProcessFacade)}'");
    }
}
