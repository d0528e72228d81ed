/*
 * Input for a new unit in an organization, with an optional parent unit id.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class OrganizationUnitModelCreate
    {
        public string Name { get; set; }
        public string OrganizationId { get; set; }
        public string ParentId { get; set; }
    }
}
