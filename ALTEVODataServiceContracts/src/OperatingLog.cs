/*
 * Contract types for the data service's operating log: a create model, a stored model that adds an
 * id and creation time, enums that classify the operation and activity, and custom-field key
 * names.
 */
using ALTEVO.DataService.Contracts.Primitives;

namespace ALTEVO.DataService.Contracts;

/// <summary>
/// The values are numbered from zero, so an unset OperationType reads as Consume.
/// </summary>
public enum OperationType
{
    Consume,
    Validation,
    Publish
}

public enum OperationActivityType
{
    Consume,
    Validation,
    Transformation
}

/// <summary>One entry of the data service's operating log.</summary>
public class OperatingLogModelCreate
{
    public Guid OperationId { get; set; }
    public OperationType OperationType { get; set; }
    /// <summary>
    /// This is nullable, so an entry can have no activity type, while OperationType always has a
    /// value.
    /// </summary>
    public OperationActivityType? ActivityType { get; set; }
    public StatusSeverity Severity { get; set; }
    public bool SystemLevel { get; set; }
    public string Message { get; set; }
    public IList<string> Details { get; set; }
    public IList<KeyValuePair<string, object>> CustomFields { get; set; }
    public Guid AgentId { get; set; }
    public Guid SourceId { get; set; }
    public string Source { get; set; }
    public Guid? PublisherSourceId { get; set; }
}

public class OperatingLogModel : OperatingLogModelCreate
{
    public Guid Id { get; set; }
    public DateTime CreatedOn { get; set; }
}

/// <summary>Keys of the custom fields of an operating-log entry.</summary>
public static class Constants
{
    public static class DsOperatingLog
    {
        public const string ModelId = "ModelId";
        public const string RecordId = "RecordId";
        public const string ExternalID = "ExternalID";
        public const string MandantID = "MandantID";
    }
}
