namespace ALTEVO.Core.HealthChecks.Options;

public class PlatformHealthCheckConfigurationOptions
{
    /// <summary>
    /// True: the readiness answer is the JSON report of every check; false: only the status word.
    /// </summary>
    public bool ExtendedHealthCheckResponse { get; set; }
}
