namespace ALTEVO.Core.Persistence.Audit;

public enum AuditableEntityType
{
    /// <summary>
    /// Zero is None, so an unset value means not auditable.
    /// </summary>
    None = 0,
    Allowed,
    ConditionallyAllowed
}
