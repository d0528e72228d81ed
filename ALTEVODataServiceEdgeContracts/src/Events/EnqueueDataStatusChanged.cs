namespace ALTEVO.DataService.Edge.Contracts.Events;

/// <summary>Published on the bus when a queue item changes its status.</summary>
public class EnqueueDataStatusChanged
{
    public string DataSourceId { get; set; }
    public string QueueItemId { get; set; }
    public string OperationId { get; set; }
    public EdgeEnqueueDataStatus Status { get; set; }
}
