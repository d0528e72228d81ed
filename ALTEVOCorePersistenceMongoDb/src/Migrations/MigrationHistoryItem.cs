/*
 * Stores one history record per migration handler code in the __MigrationsHistory collection, with
 * its start and end times and any error. The processor relies on these fields to skip migrations
 * that finished, block migrations that are running and retry migrations that failed.
 */
using System;
using System.Security.Claims;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Persistence.Annotations;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations;

[Table("__MigrationsHistory")]
[ApplicationIsolation]
public class MigrationHistoryItem : BaseEntity<string>
{
    public MigrationHistoryItem()
    {

    }

    public MigrationHistoryItem(string id, ClaimsPrincipal user, string code) : base(id, user)
    {
        Code = code;
        Start = DateTime.UtcNow;
    }

    [Required]
    public string Code { get; set; }

    [Required]
    public DateTime Start { get; set; }

    public DateTime? End { get; set; }

    public string ErrorMessage { get; set; }

    public string Error { get; set; }

    /// <summary>
    /// All three must hold. For example, a record with End set but Released false still counts as
    /// not successful.
    /// </summary>
    public bool IsSuccess => End != null && Error == null && Released;
}
