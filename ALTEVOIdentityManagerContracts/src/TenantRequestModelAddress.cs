/*
 * Address entries: the read form adds a required Id to the update shape, and the add form adds
 * nothing.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelAddress : TenantRequestModelAddressUpdate
    {
        [Required]
        public string Id { get; set; }
    }

    public class TenantRequestModelAddressAdd : TenantRequestModelAddressUpdate
    {
    }
}
