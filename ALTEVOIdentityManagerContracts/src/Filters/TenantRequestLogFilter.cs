/*
 * Log filter with an optional trace id and a nullable errors-only switch.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class TenantRequestLogFilter
    {
        public string? TraceId { get; set; }
        public bool? OnlyErrors { get; set; }
    }
}
