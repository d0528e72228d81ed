/*
 * Shared shape for default account data: an application code plus role codes, which validation
 * requires to be non-null.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class AccountDefaultModelBase
    {
        public string ApplicationCode { get; set; }
        [Required]
        public ICollection<string> RoleCodes { get; set; }
    }
}
