namespace ALTEVO.Core.Persistence.Audit;

/// <summary>
/// Audit naming constants, such as the suffix that forms history table names.
/// </summary>
public static class AuditConstants
{
    /// <summary>
    /// The suffix name that should be attached to the name of the entity table.
    /// </summary>
    public static readonly string HistorySuffix = "_hist";
}
