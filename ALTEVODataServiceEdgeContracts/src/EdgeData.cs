namespace ALTEVO.DataService.Edge.Contracts;

/// <summary>One record an agent sends to the data service's input queue.</summary>
public class EdgeDataRecord
{
    public string MandantCode { get; set; }
    public string EntityId { get; set; }
    public string RecordId { get; set; }
    public Guid? ReferenceId { get; set; }
    public bool IsDeleted { get; set; }
    public object Data { get; set; }
}

/// <summary>A batch of records sent in one enqueue call.</summary>
public class EdgeDataCollection<T>
{
    public IList<T> Items { get; set; } = new List<T>();
    public bool IncompleteData { get; set; }
}

public enum EdgeEnqueueDataStatus
{
    Unknown = 0,
    Received = 1,
    Taken = 2,
    Finished = 3,
    Completed = 4,
    Completed_With_Errors = 5,
    Aborted = 6
}

/// <summary>State of one queue item.</summary>
public class EdgeEnqueueDataStatusModel
{
    public string QueueItemId { get; set; }
    public string OperationId { get; set; }
    public string SourceId { get; set; }
    public EdgeEnqueueDataStatus Status { get; set; }
    public string Message { get; set; }
    public DateTime? CreatedOn { get; set; }
    public DateTime? ChangedOn { get; set; }
}

/// <summary>A line of the input-queue list.</summary>
public class EdgeEnqueueDataStatusSummary
{
    public string QueueItemId { get; set; }
    public string OperationId { get; set; }
    public EdgeEnqueueDataStatus Status { get; set; }
    public int ItemCount { get; set; }
    public DateTime? CreatedOn { get; set; }
}
