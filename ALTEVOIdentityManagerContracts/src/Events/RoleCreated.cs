using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// This integration event is sent for roles that have assigned users.
    /// </summary>
    public class RoleCreated
    {
        /// <summary>
        /// Identifier of the new role with its access level.
        /// </summary>
        public string RoleId { get; set; }
        public DataAccessLevel AccessLevel { get; set; }
    }
}
