/*
 * Identifies the tenant, organization and source that a queued integration process belongs to.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.Entities;

public class IntegrationContractorInfo
{
    public string TenantId { get; set; }
    public string OrganizationId { get; set; }
    public string OrganizationCode { get; set; }
    public string Source { get; set; }
}
