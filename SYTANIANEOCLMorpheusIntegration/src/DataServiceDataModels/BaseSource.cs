/*
 * Holds the identity, organization code and deletion flag that document and file source records
 * inherit.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels;

public class BaseSource
{
    public string Id { get; set; } = null!;

    public string? ExternalId { get; set; }

    public string OrganizationCode { get; set; } = null!;

    public bool Deleted { get; set; } = false;
}
