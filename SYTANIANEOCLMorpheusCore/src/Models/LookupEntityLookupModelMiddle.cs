using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Intermediate shape holding several name values; LookupEntityLookupModel holds a single name.
/// </summary>
public class LookupEntityLookupModelMiddle
{
    /// <summary>
    /// Gets the Lookup Type.
    /// </summary>
    public int Type { get; set; }

    /// <summary>
    /// Gets or sets the Name dictionary.
    /// </summary>
    public IEnumerable<string> Name { get; set; }

    /// <summary>
    /// Gets order.
    /// </summary>
    public long Order { get; set; }

    /// <summary>
    /// Gets or sets the Lookup code.
    /// </summary>
    public string Code { get; set; }
}
