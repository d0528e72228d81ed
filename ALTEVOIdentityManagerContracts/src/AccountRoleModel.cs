/*
 * An account role assignment linking an account to a role.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class AccountRoleModel
    {
        /// <summary>
        /// Validation requires Id and RoleId; RoleCode and AccountId may be left unset.
        /// </summary>
        [Required]
        public string Id { get; set; }
        [Required]
        public string RoleId { get; set; }
        public string RoleCode { get; set; }
        public string AccountId { get; set; }
    }
}
