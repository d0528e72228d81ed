using System.Text.Json;
using Microsoft.Extensions.Diagnostics.HealthChecks;

namespace ALTEVO.Core.HealthChecks.Helpers;

public static class HealthCheckResponseHelper
{
    /// <summary>
    /// The overall status as a word: Healthy, Degraded or Unhealthy.
    /// </summary>
    public static string GetSimpleHealthCheckResponse(HealthReport report) => report.Status.ToString();

    /// <summary>
    /// The overall status, the total duration and every entry with its status, description,
    /// duration, error and data, as JSON.
    /// </summary>
    public static string GetExtendedHealthCheckResponse(HealthReport report)
    {
        return JsonSerializer.Serialize(new
        {
            status = report.Status.ToString(),
            totalDuration = report.TotalDuration.ToString(),
            entries = report.Entries.ToDictionary(e => e.Key, e => new
            {
                status = e.Value.Status.ToString(),
                description = e.Value.Description,
                duration = e.Value.Duration.ToString(),
                exception = e.Value.Exception?.Message,
                data = e.Value.Data,
                tags = e.Value.Tags
            })
        });
    }
}
