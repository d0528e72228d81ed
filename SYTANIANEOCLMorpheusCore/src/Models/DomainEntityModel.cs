using ALTEVO.Core.Domain.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Adds creation audit fields to the base entity model.
/// </summary>
public class DomainEntityModel<TKey> : EntityModel<TKey>
{
     public string CreatedBy { get; set; }

    /// <summary>
    /// Gets or sets the created on. The value is date of the creation the current entity.
    /// If a new entity is created, the value is set to the current date.
    /// </summary>
    /// <value>
    /// The created on.
    /// </value>
    public DateTime CreatedOn { get; set; }
}
