namespace ALTEVO.DataService.Events;

/// <summary>Published on the bus when a data record of a model changes.</summary>
public abstract class DataRecordEvent
{
    public Guid? DataSourceId { get; set; }
    public Guid DataModelId { get; set; }
    public Guid DataRecordId { get; set; }
    public Guid? OperationId { get; set; }
}

public class DataRecordCreatedEvent : DataRecordEvent
{
}

public class DataRecordUpdatedEvent : DataRecordEvent
{
}

public class DataRecordDeletedEvent : DataRecordEvent
{
}
