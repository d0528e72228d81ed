using ALTEVO.Core.Domain.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Adds last-change audit fields to the base entity model.
/// </summary>
public class ObservableEntityModel<TKey> : EntityModel<TKey>
{
    /// <summary>
    /// Gets or sets the modified by. The value is full name of the user or username who made
    /// the last change.
    /// </summary>
    /// <value>
    /// The modified by.
    /// </value>
    public string ModifiedBy { get; set; }

   /// <summary>
    /// Gets or sets the modified on. The value is date of the last change of the current entity.
    /// </summary>
    /// <value>
    /// The modified on.
    /// </value>
    public DateTime ModifiedOn { get; set; }
}
