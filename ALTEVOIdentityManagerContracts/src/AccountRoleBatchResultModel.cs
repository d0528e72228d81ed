/*
 * Collects per-id deletion outcomes and created account role entries for one batch.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;

    public class AccountRoleBatchResultModel
    {
        /// <summary>
        /// Both collections start as empty lists, so results can be added without null checks.
        /// </summary>
        public ICollection<DeletionResultModel> DeletionResults { get; set; } = new List<DeletionResultModel>();
        public ICollection<AccountRoleModel> AdditionResults { get; set; } = new List<AccountRoleModel>();
    }
}
