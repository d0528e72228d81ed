/*
 * Holds the Identity Manager registration settings as a fluent builder: each Set method stores its
 * arguments in public properties and returns the same instance so calls can be chained, and the
 * health check later reads some of these properties back. A repeated call replaces the earlier
 * values, and the properties can also be assigned directly.
 */
using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.AspNetCore.Services;
using System.Reflection;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions;

public class IdentityManagerServiceBuilder : IIdentityManagerServiceBuilder
{
    /// <summary>
    /// Has no initializer, so this stays null until SetApplicationName or a direct assignment; the
    /// health check treats null and a value with no entries alike as unset.
    /// </summary>
    public LocalizedValue<string>? ApplicationName { get; set; }
    public string? BuiltInRightObjectsEmbeddedResourceFile { get; set; }


    public string? BuiltInRolesEmbeddedResourceFile { get; set; }

    public string? BuiltInRoleAuthorizationsEmbeddedResourceFile { get; set; }

    public Assembly? BuiltInRightObjectsAssembly { get; set; }

    public Assembly? BuiltInRolesAssembly { get; set; }

    public Assembly? BuiltInRoleAuthorizationsAssembly { get; set; }

    public Assembly? WorkerUnitsAssembly { get; set; }

    public ApiAuthorizationMetadataBuilder? ApiAuthorizationMetadata { get; set; }
    public IIdentityManagerServiceBuilder SetTenantCreationParticipant(Assembly workerUnitsAssembly)
    {
        WorkerUnitsAssembly = workerUnitsAssembly;
        return this;
    }

    public IIdentityManagerServiceBuilder SetApplicationName(LocalizedValue<string> applicationName)
    {
        ApplicationName = applicationName;
        return this;
    }


    public IIdentityManagerServiceBuilder SetBuiltInRightObjects(Assembly assembly, string embeddedResourceName)
    {
        BuiltInRightObjectsEmbeddedResourceFile = embeddedResourceName;
        BuiltInRightObjectsAssembly = assembly;
        return this;
    }

    public IIdentityManagerServiceBuilder SetBuiltInRoles(Assembly assembly, string embeddedResourceName)
    {
        BuiltInRolesEmbeddedResourceFile = embeddedResourceName;
        BuiltInRolesAssembly = assembly;
        return this;
    }

    public IIdentityManagerServiceBuilder SetBuiltInRoleAuthorizations(Assembly assembly, string embeddedResourceName)
    {
        BuiltInRoleAuthorizationsEmbeddedResourceFile = embeddedResourceName;
        BuiltInRoleAuthorizationsAssembly = assembly;
        return this;
    }

    /// <summary>
    /// A new metadata builder is created from the service code and resource name, filled by the
    /// callback, and only then stored, so a callback that throws leaves the previous
    /// ApiAuthorizationMetadata in place.
    /// </summary>
    public IIdentityManagerServiceBuilder SetApiAuthorization(Action<ApiAuthorizationMetadataBuilder> options, string? serviceCode = null, string? apiLocalizationResourceName = null)
    {
        var metOptions = new ApiAuthorizationMetadataBuilder(serviceCode, apiLocalizationResourceName);
        options.Invoke(metOptions);
        ApiAuthorizationMetadata = metOptions;
        return this;
    }
}
