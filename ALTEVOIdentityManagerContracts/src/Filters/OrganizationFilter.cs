/*
 * Organization filter with an optional name and an optional code.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class OrganizationFilter
    {
        public string? Name { get; set; }
        public string? Code { get; set; }
    }
}
