/*
 * Identifier entries: the read form requires an Id beside ProviderName and Identifier, and the add
 * form adds nothing.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelIdentifier : TenantRequestModelIdentifierUpdate
    {
        [Required]
        public string Id { get; set; }
    }

    public class TenantRequestModelIdentifierAdd : TenantRequestModelIdentifierUpdate
    {
    }
}
