/*
 * Right object group filter holding one optional name.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class RightsObjectGroupFilter
    {
        public string? Name { get; set; }
    }
}
