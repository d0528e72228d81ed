using ALTEVO.Core.Domain.Contracts;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Base tenant model shows only basic properties of the tenant.
/// It also is used as a return type for create/update operations.
/// </summary>
public class TenantModelBase : BaseEntityModel<string>
{
    /// <summary>
    /// Tenant name.
    /// </summary>
    [Required]
    public string Name { get; set; }

    /// <summary>
    /// Defaults to Active, which is also the enum's zero value.
    /// </summary>
    public TenantStatus Status { get; set; } = TenantStatus.Active;
}
