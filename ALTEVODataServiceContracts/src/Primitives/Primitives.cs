namespace ALTEVO.DataService.Contracts.Primitives;

public enum StatusSeverity
{
    Information,
    Warning,
    Error
}

/// <summary>Which operating-log entries a query takes: those of the source, or of every source of the operation.</summary>
public enum OperationScope
{
    Source,
    Operation
}
