using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Flattened lookup entry with one resolved name string.
/// </summary>
public class LookupEntityLookupModel
{
    /// <summary>
    /// Gets the Lookup Enum type.
    /// </summary>
    public int Type { get; set; }

    /// <summary>
    /// Gets or sets the Name.
    /// </summary>
    public string Name { get; set; }

    /// <summary>
    /// Gets order.
    /// </summary>
    public long Order { get; set; }

    /// <summary>
    /// Gets or sets the Lookup code.
    /// </summary>
    public string Code { get; set; }
}
