using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// This integration event is sent for roles that have assigned users.
    /// </summary>
    public class RoleDeleted
    {
        public string RoleId { get; set; }
        /// <summary>
        /// RoleCode is carried since the role no longer exists to look up.
        /// </summary>
        public string RoleCode { get; set; }
        public DataAccessLevel AccessLevel { get; set; }
    }
}
