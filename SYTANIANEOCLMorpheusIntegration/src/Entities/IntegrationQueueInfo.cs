/*
 * Domain entity that pairs a repository tenant id with a trace id, created under the given user
 * and string id.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Entities;

public class IntegrationQueueInfo : DomainEntity<string>
{
    public IntegrationQueueInfo() : base()
    {
    }

    public IntegrationQueueInfo(string id, ClaimsPrincipal user, string repositoryTenantId, string traceId) : base(id, user)
    {
        RepositoryTenantId = repositoryTenantId;
        TraceId = traceId;
    }

    public string RepositoryTenantId { get; set; }
    public string TraceId { get; set; }
}
