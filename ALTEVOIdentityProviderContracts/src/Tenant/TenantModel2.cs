using System.Collections.Generic;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Tenant model with list of all related organizations.
/// Thi model shows read and detailed tenant (includs list of all related organizations).
/// </summary>
public class TenantModel2 : TenantModelBase
{
    /// <summary>
    /// List of tenant identifiers.
    /// </summary>
    public IList<TenantIdentifierModel> Identifiers { get; set; }

    /// <summary>
    /// List of all organizations/mandants related to this tenant.
    /// </summary>
    public IList<OrganizationModel> Organizations { get; set; }

    /// <summary>
    /// Reference on parent tenant id. If property is set, notes, that this tenant is concidered as subtenant.
    /// </summary>
    public string ParentTenantId { get; set; }

    /// <summary>
    /// Reference on parent tenant name. If property is set, notes, that this tenant is concidered as subtenant.
    /// </summary>
    public string ParentTenantName { get; set; }

    /// <summary>
    /// Hides TenantModelBase.Status with its own property, so reading it through the base type
    /// gives the base value.
    /// </summary>
    public TenantCustomDataModel CustomData { get; set; }

    /// <summary>
    /// Defaults to Active, the only value TenantStatus defines.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
