using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Tenant model for updating its properties.
/// </summary>
public class TenantModelUpdate2
{
    /// <summary>
    /// Tenant name.
    /// </summary>
    [Required]
    public string Name { get; set; }

    public ICollection<TenantIdentifierModel> Identifiers { get; set; }

    /// <summary>
    /// Optional; when null the update carries no parent reference.
    /// </summary>
    public string ParentTenantId { get; set; }

    /// <summary>
    /// List of all organizations/mandants related to this tenant.
    /// </summary>
    [Required]
    public ICollection<OrganizationModel> Organizations { get; set; }

    public TenantCustomDataModel CustomData { get; set; }

    /// <summary>
    /// Defaults to Active, the only value TenantStatus defines.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
