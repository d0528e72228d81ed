/*
 * Event for a new organization with id, name, code and tenant-owner flag.
 */
namespace ALTEVO.IdentityManager.Contracts.Events
{
    public class OrganizationCreated
    {
        public string OrganizationId { get; set; }
        public string Name { get; set; }
        public string Code { get; set; }
        public bool IsTenantOwner { get; set; }
    }
}
