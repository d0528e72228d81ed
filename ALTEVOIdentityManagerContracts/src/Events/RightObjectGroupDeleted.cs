/*
 * Event naming a deleted right object group by code and DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.IdentityManager.Contracts.Events
{
    public class RightObjectGroupDeleted
    {
        public string Code { get; set; }
        public DataAccessLevel AccessLevel { get; set; }
    }
}
