/*
 * Holds the settings bound for the authorization service, including its base URL, health check
 * mode and strict mode. It fixes both cache expirations at thirty seconds.
 */
using ALTEVO.Core.HealthChecks;
using ALTEVO.IdentityManager.AspNetCore.Authorization.HealthChecks;
using System;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Config;

public class AuthorizationServiceOptions : IPlatformHealthCheckableOptions<AuthorizationServiceHealthCheck>
{
    public HealthCheckMode HealthCheckMode { get; set; } = default;
    public string BaseUrl { get; set; }
    public string ApplicationCode { get; set; }
    public ServiceAuthorizationStrictMode ServiceRoleStrictMode { get; set; }
    public string AuthorizeErrorLogPath { get; set; }
    /// <summary>
    /// Has no setter, so only the constructor assigns this value.
    /// </summary>
    public TimeSpan RolesCacheExpiration { get; }
    public TimeSpan AuthorizeCacheExpiration { get; }


    public AuthorizationServiceOptions()
    {
        RolesCacheExpiration = TimeSpan.FromSeconds(30);
        AuthorizeCacheExpiration = TimeSpan.FromSeconds(30);
    }
}
