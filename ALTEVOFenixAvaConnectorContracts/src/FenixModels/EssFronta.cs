using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using Newtonsoft.Json;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels;

/// <summary>
/// Represents fronta table in fenix
/// </summary>
[Table("ess_fronta", Schema = "fenix")]
public class EssFronta
{
    [Key]
    [Column("id")]
    public int Id { get; set; }

    /// <summary>
    /// ID záznamu z EssFenixDocument
    /// </summary>
    [Column("id_ess_zaznamu")]
    [Required]
    public int IdEssZaznamu { get; set; }

    /// <summary>
    /// Serializovaný model
    /// </summary>
    [Column("ess_vstupni_model")]
    [Required]
    public string EssVstupniModel { get; set; }

    /// <summary>
    /// Zdroj pro který se tabulka bude použivat
    /// </summary>
    [Column("ess_zdroj")]
    [Required]
    [MaxLength(32)]
    public string EssZdroj { get; set; }

    /// <summary>
    /// Hodnota enumu z EnFrontaStav
    /// </summary>
    [Column("stav_zpracovani")]
    [MaxLength(12)]
    public string? StavZpracovani { get; set; }

    /// <summary>
    /// Nullable, so a queue row can exist without a creation time.
    /// </summary>
    [Column("datum_vzniku")]
    public DateTime? DatumVzniku { get; set; }

    /// <summary>
    /// Stays null until the row has been processed.
    /// </summary>
    [Column("datum_zpracovani")]
    public DateTime? DatumZpracovani { get; set; }

    /// <summary>
    /// Identifikační číslo osoby (IČO) spojené se záznamem.
    /// </summary>
    [Column("fenix_ico", TypeName = "decimal(10, 0)")]
    public decimal? FenixIco { get; set; } = null;
    [Column("popis", TypeName = "varchar(max)")]
    public string? Popis { get; set; }

    /// <summary>
    /// EssVstupniModel must hold Base64 of UTF-8 JSON. Invalid Base64 makes
    /// Convert.FromBase64String throw FormatException, and the result is an untyped Newtonsoft
    /// object, for example a JObject, not a concrete model type.
    /// </summary>
    public object GetModel()
    {
        var json = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(EssVstupniModel));
        return JsonConvert.DeserializeObject<object>(json);
    }
}
