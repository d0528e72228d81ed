/*
 * Stored record of one queued integration process: who it is for, its payload and type, timing,
 * state, retry count, trace ids and final result.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Entities;

public class IntegrationProcessQueue : ObservableEntity<string>
{
    public IntegrationProcessQueue() : base()
    {
    }

    /// <summary>
    /// Only this constructor stamps CreatedOn with the current UTC time; the parameterless one
    /// leaves it at DateTime.MinValue.
    /// </summary>
    public IntegrationProcessQueue(string id, ClaimsPrincipal user) : base(id, user)
    {
        CreatedOn = DateTime.UtcNow;
    }

    public IntegrationContractorInfo ContractorInfo { get; set; }
    public object Data { get; set; }
    public string Type { get; set; }
    public DateTime CreatedOn { get; set; }
    public DateTime? FinishedOn { get; set; }
    public TimeSpan? TotalTime { get; set; }
    public long? TotalTimeLong { get; set; }
    public string State { get; set; }
    public List<string> TraceIds { get; set; }
    public string Message { get; set; }
    public IntegrationExecutionResult IntegrationExecutionResult { get; set; }
    public int NumberRepetitions { get; set; }
    public DateTime? ExecutionOn { get; set; }

    /// <summary>
    /// Creates the list on first use, so a record without trace ids can still take one. Duplicate
    /// ids are kept.
    /// </summary>
    public void AddTraceId(string traceId)
    {
        if (TraceIds == null)
            TraceIds = new List<string>();

        TraceIds.Add(traceId);
    }
}
