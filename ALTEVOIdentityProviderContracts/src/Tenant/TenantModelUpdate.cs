using ALTEVO.Core.Domain.Contracts;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Tenant model for updating its properties.
/// </summary>
public class TenantModelUpdate
{
    /// <summary>
    /// Tenant name.
    /// </summary>
    [Required]
    public string Name { get; set; }

    /// <summary>
    /// Plain string identifiers, unlike the structured identifier models of TenantModelUpdate2.
    /// </summary>
    public IList<string> Identifiers { get; set; }

    /// <summary>
    /// List of all organizations/mandants related to this tenant.
    /// </summary>
    [Required]
    public IList<OrganizationModel> Organizations { get; set; }

    public TenantCustomDataModel CustomData { get; set; }

    /// <summary>
    /// Defaults to Active, the only value TenantStatus defines.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
