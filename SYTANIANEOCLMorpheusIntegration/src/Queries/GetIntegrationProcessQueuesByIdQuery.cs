/*
 * Request for one integration process queue entry by id within a tenant; the handler returns
 * NoData when nothing matches.
 */
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
namespace SYTANIA.NEO.CL.Morpheus.Integration.Queries;
public class GetIntegrationProcessQueuesByIdQuery : IQuery<IntegrationProcessQueue>
{
    public GetIntegrationProcessQueuesByIdQuery(string tenantId, string processId)
    {
        TenantId = tenantId;
        ProcessId = processId;
    }

    public string TenantId { get; }
    public string ProcessId { get; }
}
