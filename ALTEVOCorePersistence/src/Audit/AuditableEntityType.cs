namespace ALTEVO.Core.Persistence.Audit;

public enum AuditableEntityType
{
    /// <summary>
    /// Zero is None, so an unset value means not auditable.
    /// </summary>
    None = 0,
    Allowed,
    ConditionallyAllowed,
    // The names the MongoDb audit (036) uses for the same states.
    Disabled = None, Enabled = Allowed, AttributeSettingsNotDetected = ConditionallyAllowed
}
