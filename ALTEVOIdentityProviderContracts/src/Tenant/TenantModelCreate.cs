using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Tenant create model with list of all related organizations to create.
/// </summary>
[Obsolete("Tenant identifiers API v1")]
public class TenantModelCreate : TenantModelBase
{
    /// <summary>
    /// List of all organizations/mandants related to this tenant.
    /// </summary>
    [Required]
    public ICollection<OrganizationModel> Organizations { get; set; }

    /// <summary>
    /// List of tenant identifiers.
    /// </summary>
    public string[] Identifiers { get; set; }

    /// <summary>
    /// Referernce to parent tenant. If this prop is set, created tenant will be sub tenant to specified tenant id.
    /// </summary>
    public string ParentTenantId { get; set; }

    /// <summary>
    /// Hides the base Status; set this one, because binding and serialization by the derived type
    /// use it.
    /// </summary>
    public TenantCustomDataModel CustomData { get; set; }

    /// <summary>
    /// Defaults to Active, the only value TenantStatus defines.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
