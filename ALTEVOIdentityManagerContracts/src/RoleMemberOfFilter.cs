/*
 * Filter with a single optional Name, which may be null.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RoleMemberOfFilter
    {
        public string ? Name { get; set; }
    }
}
