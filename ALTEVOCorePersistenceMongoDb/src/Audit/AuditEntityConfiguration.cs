/*
 * Holds one nullable collection name, marked as the record's key.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.Core.Persistence.MongoDb.Audit;

public class AuditEntityConfiguration
{
    [Key]
    public string? CollectionName { get; set; }
}
