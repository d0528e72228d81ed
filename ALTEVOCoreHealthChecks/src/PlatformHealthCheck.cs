/*
 * Base of the platform health checks. CheckHealthAsync is the IHealthCheck entry point: it answers
 * without probing when the mode is not Default, otherwise awaits the derived
 * PlatformHealthCheckAsync and logs a warning for any result that is not Healthy. The result is
 * returned unchanged.
 */
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Logging;

namespace ALTEVO.Core.HealthChecks;

/// <summary>
/// A health check that honours its HealthCheckMode: only in Default mode is the probe run.
/// </summary>
public abstract class PlatformHealthCheck : IHealthCheck
{
    protected PlatformHealthCheck(HealthCheckMode mode, ILogger logger)
    {
        Mode = mode;
        Logger = logger;
    }

    protected HealthCheckMode Mode { get; }

    protected ILogger Logger { get; }

    public async Task<HealthCheckResult> CheckHealthAsync(HealthCheckContext context, CancellationToken cancellationToken = default)
    {
        if (Mode != HealthCheckMode.Default)
        {
            // The description names the mode, e.g. "Health check is Disabled."
            return HealthCheckResult.Healthy($"Health check is {Mode}.");
        }
        var result = await PlatformHealthCheckAsync(context, cancellationToken);
        if (result.Status != HealthStatus.Healthy)
        {
            // With a null logger nothing is logged. Without a registration in the context, the
            // check's type name is logged instead.
            Logger?.LogWarning(result.Exception, "Health check {name}: {status} {description}", context?.Registration?.Name ?? GetType().Name, result.Status, result.Description);
        }
        return result;
    }

    /// <summary>
    /// Exceptions thrown here are not caught in this class.
    /// </summary>
    protected abstract Task<HealthCheckResult> PlatformHealthCheckAsync(HealthCheckContext context, CancellationToken cancellationToken);
}

/// <summary>
/// The same, with the mode taken from the options.
/// </summary>
public abstract class PlatformHealthCheck<TOptions> : PlatformHealthCheck
    where TOptions : IPlatformHealthCheckOptions
{
    /// <summary>
    /// Null options give Default mode, so the probe runs, and Options stays null.
    /// </summary>
    protected PlatformHealthCheck(TOptions options, ILogger logger)
        : base(options?.HealthCheckMode ?? HealthCheckMode.Default, logger)
    {
        Options = options;
    }

    protected TOptions Options { get; }
}
