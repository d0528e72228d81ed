using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Domain entity with organization filter
/// </summary>
/// <typeparam name="TKey"></typeparam>
public class ObservableEntityOrganizationModel<TKey> : ObservableEntityModel<TKey>
{
    /// <summary>
    /// Gets or sets the organization identifier. Multitenant application and organization unit.
    /// </summary>
    /// <value>
    /// The organization identifier.
    /// </value>
    public string OrganizationId { get; set; }

    /// <summary>
    /// Gets or sets the organization unit identifier.
    /// </summary>
    /// <value>
    /// The organization unit identifier.
    /// </value>
    public string OrganizationUnitId { get; set; }
}
