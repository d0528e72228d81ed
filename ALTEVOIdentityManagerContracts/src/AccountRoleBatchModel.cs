/*
 * Batch request that pairs ids to delete with account role entries to create.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;

    public class AccountRoleBatchModel
    {
        public ICollection<string> DeletedIds { get; set; }
        public ICollection<AccountRoleModelCreate> AddedRoles { get; set; }
    }
}
