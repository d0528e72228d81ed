using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels;

[Table("ess_nast_majitel", Schema = "fenix")]
public class EssNastMajitel
{
    /// <summary>
    /// Identity column; the database assigns Id on insert, so a value set before saving is not
    /// used.
    /// </summary>
    [Key]
    [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
    [Column("id")]
    public int Id { get; set; }

    /// <summary>
    /// Identifikační číslo osoby (IČO), které je majitelem záznamu.
    /// </summary>
    [Column("ico", TypeName = "decimal(10, 0)")]
    public decimal? Ico { get; set; } = null;

    /// <summary>
    /// Název ssl subjektu (konektoru).
    /// </summary>
    [Column("nazev", TypeName = "varchar(50)")]
    public string? Nazev { get; set; }

    /// <summary>
    /// Kód mandanta.
    /// </summary>
    [Column("mandant_code", TypeName = "varchar(100)")]
    public string? MandantCode { get; set; }

    /// <summary>
    /// Synchronizační kód eSSL konektoru (DataServiceEss)
    /// </summary>
    [Column("ess_zdroj_ssl", TypeName = "varchar(50)")]
    public string? EssZdrojSsl { get; set; }

    /// <summary>
    /// Synchronizační kód Fenixu (Developer Studio)
    /// </summary>
    [Column("ess_zdroj_fenix", TypeName = "varchar(50)")]
    public string? EssZdrojFenix { get; set; }

    /// <summary>
    /// Indikuje, zda je povoleno zpracování dokumentů pro daného majitele.
    /// </summary>
    [Column("povoleno", TypeName = "char(1)")]
    public string? PovolenoValue { get; set; }

    /// <summary>
    /// Only the exact string "1" counts as allowed; null, "0" or any other value reads as false.
    /// Setting it always writes "1" or "0", never null.
    /// </summary>
    [NotMapped]
    public bool Povoleno { get => PovolenoValue == "1"; set => PovolenoValue = value ? "1" : "0"; } 
}
