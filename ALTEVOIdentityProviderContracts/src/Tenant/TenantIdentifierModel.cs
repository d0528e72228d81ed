/*
 * Describes one tenant identifier: the identifier value is required, and the provider name is
 * optional.
 */
using ALTEVO.Core.Domain.Contracts;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

public class TenantIdentifierModel : BaseEntityModel<string>
{
    public string ProviderName { get; set; }

    [Required]
    public string Identifier { get; set; }
}
