using Microsoft.Extensions.Diagnostics.HealthChecks;

namespace ALTEVO.Core.HealthChecks;

/// <summary>
/// Options that carry the mode of their health check.
/// </summary>
public interface IPlatformHealthCheckOptions
{
    HealthCheckMode HealthCheckMode { get; set; }
}

/// <summary>
/// Options whose health check is THealthCheck; AddPlatformChecks registers that check for every
/// such options class that is configured in the container.
/// </summary>
public interface IPlatformHealthCheckableOptions<THealthCheck> : IPlatformHealthCheckOptions
    where THealthCheck : IHealthCheck
{
}
