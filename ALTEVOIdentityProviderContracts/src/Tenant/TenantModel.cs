using System;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Tenant model with list of all related organizations.
/// Thi model shows read and detailed tenant (includs list of all related organizations).
/// </summary>
[Obsolete("Tenant identifiers API v1")]
public class TenantModel : TenantModelBase
{
    /// <summary>
    /// List of tenant identifiers.
    /// </summary>
    public string[] Identifiers { get; set; }

    /// <summary>
    /// List of all organizations/mandants related to this tenant.
    /// </summary>
    public OrganizationModel[] Organizations { get; set; }

    /// <summary>
    /// Reference on parent tenant id. If property is set, notes, that this tenant is concidered as subtenant.
    /// </summary>
    public string ParentTenantId { get; set; }

    /// <summary>
    /// Reference on parent tenant name. If property is set, notes, that this tenant is concidered as subtenant.
    /// </summary>
    public string ParentTenantName { get; set; }

    /// <summary>
    /// Hides TenantModelBase.Status with its own property of the same default, so base-typed code
    /// reads a different value.
    /// </summary>
    public TenantCustomDataModel CustomData { get; set; }

    /// <summary>
    /// Defaults to Active, the only value TenantStatus defines.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
