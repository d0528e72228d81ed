/*
 * An organization unit with a name and its parent unit id.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class OrganizationUnitModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string ParentId { get; set; }
    }
}
