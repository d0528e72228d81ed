using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;

namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Holds lookup values in basic properties
/// </summary>
public class LookupModel : EntityModel<string>
{
    /// <summary>
    /// Gets the Lookup code.
    /// </summary>
    public string Code { get; protected set; }

    /// <summary>
    /// Gets the order of Lookup Item.
    /// </summary>
    public long Order { get; set; }

    /// <summary>
    /// Gets the Lookup Enum type.
    /// </summary>
    public int EnumType { get; protected set; }

    /// <summary>
    /// Gets or sets the Name.
    /// </summary>
    public LocalizedValue<string> Name { get; set; }

    /// <summary>
    /// Gets or sets the short name.
    /// </summary>
    public LocalizedValue<string> Shortname { get; set; }

    /// <summary>
    /// Gets or sets a value indicating whether this instance is active.
    /// </summary>
    /// <value>
    ///   <c>true</c> if this instance is active; otherwise, <c>false</c>.
    /// </value>
    public bool IsActive { get; set; }

    /// <summary>
    /// Gets or sets a value indicating whether this instance is default.
    /// </summary>
    /// <value>
    ///   <c>true</c> if this instance is default; otherwise, <c>false</c>.
    /// </value>
    public bool IsDefault { get; set; }
}
