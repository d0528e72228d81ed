/*
 * Defines a table-name and record-id pair and maps the fenix.ess_transakce table. Each row keeps a
 * text payload, a processing state, and creation and processing times.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels;

public class EssTransDataItem
{
    public string TableName { get; set; }
    public int RecordId { get; set; }
}

[Table("ess_transakce", Schema = "fenix")]
public class EssTransakce
{
    [Key]
    [Column("transakce_id", TypeName = "int")]
    public int TransakceId { get; set; }

    [Column("ess_trans_data", TypeName = "varchar(max)")]
    public string? EssTransData { get; set; }

    [Column("stav_zpracovani", TypeName = "varchar(24)")]
    public string? StavZpracovani { get; set; }

    /// <summary>
    /// Non-nullable, unlike DatumZpracovani, so every row carries a creation time. An unset
    /// instance holds DateTime.MinValue.
    /// </summary>
    [Column("datum_vzniku", TypeName = "datetime")]
    public DateTime DatumVzniku { get; set; }

    [Column("datum_zpracovani", TypeName = "datetime")]
    public DateTime? DatumZpracovani { get; set; }

    [Column("poznamka", TypeName = "varchar(512)")]
    public string? Poznamka { get; set; }
}
