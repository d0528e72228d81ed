using System;
using System.ComponentModel.DataAnnotations;
using ALTEVO.Core.Persistence.Audit;
using MongoDB.Bson.Serialization.Attributes;

namespace ALTEVO.Core.Persistence.MongoDb.Audit;

public class AuditEntry : IAuditEntry
{
    /// <summary>
    /// BsonId maps Id to the document's _id, so it must be unique within the audit collection.
    /// </summary>
    [BsonId]
    [Key]
    public string Id { get; set; } = default!;

    /// <summary>
    /// Property indicates when the audit was created - triggered
    /// </summary>
    [Required]
    public DateTime ModifiedOn { get; set; } = default!;

    /// <summary>
    /// Property indicates the user or system that has made the change
    /// </summary>
    [Required]
    public string ModifiedBy { get; set; } = default!;

    /// <summary>
    /// Property indicating the type of modification that has been done
    /// </summary>
    [Required]
    public AuditEntryReasonType Reason { get; set; } = default!;

    /// <summary>
    /// Property holding snapshot of the object/document for which the modification is desired
    /// </summary>
    public object? Snapshot { get; set; }
}
