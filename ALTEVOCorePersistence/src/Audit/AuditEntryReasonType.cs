namespace ALTEVO.Core.Persistence.Audit;

public enum AuditEntryReasonType
{
    /// <summary>
    /// Values are powers of two, though no Flags attribute is declared.
    /// </summary>
    Created = 1,
    Changed = 2,
    Deleted = 4,
    // The names the MongoDb audit (036) uses for the same reasons.
    Insert = Created, Update = Changed, Delete = Deleted
}
