using System;

namespace ALTEVO.Core.Persistence.Audit;

/// <summary>
/// Generic companion carrying the audited entity's typed id, separate from the entry's own string
/// Id.
/// </summary>
public interface IAuditEntry<TKey>
{
    TKey EntityId { get; set; }
}

public interface IAuditEntry
{
    /// <summary>
    /// The entry's own identifier, distinct from the audited entity's id.
    /// </summary>
    string Id { get; set; }
    
    /// <summary>
    /// Date at which the entity has been changed
    /// </summary>
    DateTime ModifiedOn { get; set; }
    
    /// <summary>
    /// Name of the user which did the change
    /// </summary>
    string ModifiedBy { get; set; }
    
    /// <summary>
    /// Reason for which the operation occured
    /// </summary>
    AuditEntryReasonType Reason { get; set; }
}
