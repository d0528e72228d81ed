namespace SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Models;

/// <summary>
/// Maps a domain property to a summary model property and the lookup type whose values it holds.
/// </summary>
public class LookupEntityRelationModel
{
    /// <summary>
    /// Gets the name of the property in the domain.
    /// The full name of the property is in the format in the format Property, Assembly
    /// </summary>
    /// <value>
    /// The name of the domain propery.
    /// </value>
    public string DomainProperyFullName { get; set; }

    /// <summary>
    /// Gets or sets the name of the summary model property.
    /// </summary>
    /// <value>
    /// The name of the summary model property.
    /// </value>
    public string SummaryModelPropertyName { get; set; }

    /// <summary>
    /// Gets or sets the lookup enum.
    /// </summary>
    /// <value>
    /// The lookup enum.
    /// </value>
    public int LookupEnum { get; set; }
}
