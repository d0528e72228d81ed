namespace ALTEVO.Core.HealthChecks;

/// <summary>
/// Default: the check runs. None and Disabled: the check does not run and reports Healthy.
/// </summary>
public enum HealthCheckMode
{
    Default = 0,
    None,
    Disabled
}
