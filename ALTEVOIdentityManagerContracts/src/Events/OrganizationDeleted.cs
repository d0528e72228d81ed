/*
 * Event identifying a deleted organization by its id alone.
 */
namespace ALTEVO.IdentityManager.Contracts.Events
{
    public class OrganizationDeleted
    {
        public string OrganizationId { get; set; }
    }
}
