/*
 * Flat read model of a queued integration process. The contractor info and the execution result's
 * status are spread into properties prefixed ContractorInfo and IntegrationExecutionResult, the
 * naming AutoMapper's flattening uses. The execution exception is not carried.
 */
using ALTEVO.Core.Domain.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Models;

public class IntegrationProcessQueueModelSummary : EntityModel<string>
{
    public string ContractorInfoTenantId { get; set; }
    public string ContractorInfoOrganizationId { get; set; }
    public string ContractorInfoOrganizationCode { get; set; }
    public string ContractorInfoSource { get; set; }
    public object Data { get; set; }
    public string Type { get; set; }
    public DateTime CreatedOn { get; set; }
    public DateTime? FinishedOn { get; set; }
    public TimeSpan? TotalTime { get; set; }
    public long? TotalTimeLong { get; set; }
    public string State { get; set; }
    public string Message { get; set; }
    public string IntegrationExecutionResultStatus { get; set; }
    public string IntegrationExecutionResultMessage { get; set; }
    public int NumberRepetitions { get; set; }
    public DateTime? ExecutionOn { get; set; }
    public List<string> TraceIds { get; set; }
}
