using System;
using ALTEVO.Core.Persistence.Audit;

namespace ALTEVO.Core.Persistence.Annotations;

/// <summary>
/// Determines whether an entity is only allowed for audit or not
/// </summary>
[AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
public class AuditableEntityAttribute : Attribute
{
    public AuditableEntityType AuditableEntityType { get; }

    /// <summary>
    /// Applying the attribute without an argument yields Allowed, not None.
    /// </summary>
    public AuditableEntityAttribute(AuditableEntityType auditableEntityType = AuditableEntityType.Allowed)
    {
        AuditableEntityType = auditableEntityType;
    }
}
