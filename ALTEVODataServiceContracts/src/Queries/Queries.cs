namespace ALTEVO.DataService.Contracts.Queries;

/// <summary>Where a data record lives: its model and its id there.</summary>
public class DataServiceQueryId
{
    public Guid ModelId { get; set; }
    public Guid RecordId { get; set; }
}

/// <summary>Base of a data record as a query returns it.</summary>
public class DataServiceQueryResult
{
    public DataServiceQueryId Id { get; set; }
}

public class DataServiceQueryExtendedResult : DataServiceQueryResult
{
    /// <summary>"{publishing source id}:{record id at the source}".</summary>
    public string ExternalId { get; set; }
    public string MandantCode { get; set; }
}

/// <summary>The parts of an external id "{source id}:{record id}".</summary>
public class DataServiceQueryExternalId
{
    public DataServiceQueryExternalId(string externalId)
    {
        var parts = (externalId ?? string.Empty).Split(':', 2);
        SourceId = parts[0];
        RecordId = parts.Length > 1 ? parts[1] : null;
    }

    public string SourceId { get; }
    public string RecordId { get; }
}
