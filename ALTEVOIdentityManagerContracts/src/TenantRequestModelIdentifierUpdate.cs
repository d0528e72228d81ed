/*
 * Identifier entry shape: a required Identifier string and an optional ProviderName.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelIdentifierUpdate
    {
        public string ProviderName { get; set; }
        [Required]
        public string Identifier { get; set; }
    }
}
