using ALTEVO.DataService.Contracts.Primitives;

namespace ALTEVO.DataService.Contracts.Filters;

public class OperatingLogFilter
{
    public Guid? SourceId { get; set; }
    public Guid? OperationId { get; set; }
    public OperationScope? OperationScope { get; set; }
    public StatusSeverity? SeverityLevel { get; set; }
    public bool IncludeSystemLevel { get; set; }
    public DateTime? CreatedFrom { get; set; }
}

/// <summary>Narrows a data query: the mandant, the publishing source, the asking source and an external id.</summary>
public class QueryingFilter
{
    public string MandantCode { get; set; }
    public Guid? SourceId { get; set; }
    public Guid? SelfSourceId { get; set; }
    public string ExternalId { get; set; }
}
