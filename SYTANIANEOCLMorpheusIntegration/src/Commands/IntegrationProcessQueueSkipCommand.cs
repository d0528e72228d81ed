/*
 * Carries the tenant and process identifiers for a request to skip a queued integration process,
 * as a command typed to a bool result.
 */
using ALTEVO.Core.Processing;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Commands;

public class IntegrationProcessQueueSkipCommand : ICommand<bool>
{
    public IntegrationProcessQueueSkipCommand(string tenantId, string processId)
    {
        TenantId = tenantId;
        ProcessId = processId;
    }
    
    public string TenantId { get; }
    
    public string ProcessId { get; }
}
