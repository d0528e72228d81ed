/*
 * Maps rows of the fenix.ess_dokument table onto an entity through data-annotation attributes.
 * Each document links to an optional EssSpis and an optional EssCisSpisovyPlan through the
 * nullable keys IdSpis and IdVecnaSkupina. Several smallint columns surface as nullable enums. A
 * few NotMapped properties live only in memory. A static translator converts between EnUloha
 * values and Czech labels, and its two switches use the same sixteen strings, so each listed value
 * survives a round trip.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;
// ReSharper disable InconsistentNaming

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels;

/// <summary>
/// Represents the document table in fenix database.
/// </summary>
[Table("ess_dokument", Schema = "fenix")]
public class EssDokument
{
    [Key]
    [Column("id", TypeName = "int")]
    public int Id { get; set; }

    /// <summary>
    /// The id_unique column is exposed under the name KomponentaId, and with no TypeName its store
    /// type follows the provider's default for a nullable Guid.
    /// </summary>
    [Column("id_unique")]    
    public Guid? KomponentaId { get; set; }
    
    [Column("ess_hodnota_id", TypeName = "varchar(50)")]
    public string? EssHodnotaId { get; set; }

    [Column("ess_zdroj_id", TypeName = "varchar(50)")]
    public string? EssZdrojId { get; set; }

    [Column("ess_cislo_jednaci", TypeName = "varchar(50)")]
    public string? EssCisloJednaciId { get; set; }

    [Column("ess_smer", TypeName = "smallint")]
    public EnEssDokumentSmer? EssSmer { get; set; }
    
    /// <summary>
    /// decimal(10, 0) keeps whole numbers of up to ten digits, so an IČO is stored without a
    /// fractional part.
    /// </summary>
    [Column("ico_majitele", TypeName = "decimal(10, 0)")]
    public decimal? IcoMajitele { get; set; }

    [Column("id_spis", TypeName = "int")]
    public int? IdSpis { get; set; }

    /// <summary>
    /// EF Core fills this navigation through IdSpis. It stays null when IdSpis is null or when the
    /// related row was not loaded.
    /// </summary>
    [ForeignKey("IdSpis")]
    public EssSpis? Spis { get; set; }

    /// <summary>
    /// The attribute names the IdVecnaSkupina property declared further down, by property name
    /// rather than by column name.
    /// </summary>
    [ForeignKey("IdVecnaSkupina")]
    public EssCisSpisovyPlan? VecnaSkupina { get; set; }
    
    [Column("popis", TypeName = "varchar(255)")]
    public string? Popis { get; set; }

    [Column("nazev", TypeName = "varchar(255)")]
    public string? Nazev { get; set; }

    [Column("datum_cas_zalozeni", TypeName = "datetime")]
    public DateTime? DatumZalozeni { get; set; }

    [Column("datum_cas_edit", TypeName = "datetime")]
    public DateTime? DatumCasUpravy { get; set; }

    [Column("fenix_stav", TypeName = "smallint")]
    public EnFenixDokumentStav? FenixStav { get; set; }

    [Column("fenix_dok_typ", TypeName = "smallint")]
    public EnDokladTyp? FenixDokumentTyp { get; set; }

    [Column("fenix_dok_id", TypeName = "bigint")]
    public long? FenixDokumentId { get; set; }

    [Column("fenix_dok_zdroj", TypeName = "varchar(30)")]
    public string? FenixDokumentZdroj { get; set; }

    [Column("fenix_uloha", TypeName = "smallint")]
    public EnUloha? FenixUloha { get; set; }

    [Column("ess_stav", TypeName = "smallint")]
    public sStavDokumentu? EssStav { get; set; }

    [Column("fenix_uzivatel_id", TypeName = "int")]
    public int? UzivatelId { get; set; }

    [Column("id_vecna_skupina", TypeName = "int")]
    public int? IdVecnaSkupina { get; set; }
    [Column("id_druh_dokumentu", TypeName = "int")]
    public int? IdDruhDokumentu { get; set; }

    [Column("id_spisovy_uzel", TypeName = "int")]
    public int? IdSpisovyUzel { get; set; }

    [Column("ess_forma", TypeName = "smallint")]
    public short? EssForma { get; set; }

    [Column("ess_dms_stav", TypeName = "varchar(20)")]
    public string? DmsState { get; set; }
    
    [Column("ess_drzeni", TypeName = "smallint")]
    public EnESSDrzeni? EssDrzeni { get; set; }

    /// <summary>
    /// EF Core ignores NotMapped properties, so they are never read from or written to ess_dokument
    /// and keep their defaults on each loaded entity until code sets them.
    /// </summary>
    [NotMapped]
    public bool Check { get; set; }
    [NotMapped]
    public int? PocetPriloh { get; set; }
    [NotMapped]
    public string? NazevPriloh { get; set; }
    [NotMapped]
    public string? Uzivatel { get; set; }

    /// <summary>
    /// Initialized to an empty list, so shipments can be added to a new document without a null
    /// check.
    /// </summary>
    public virtual ICollection<EssZasilka> Zasilky { get; set; } = new List<EssZasilka>();
}

public class FenixDocumentPublishRequestModel
{
    public decimal FenixIco { get; set; }
    public bool withReferenceNumber { get; set; }

}

public static class EssDocumentTypesTranslator
{
    /// <summary>
    /// Maps each listed EnUloha value to its Czech label, for example EnUloha.Banka gives "Banka".
    /// Any other value, such as an integer cast to the enum, throws ArgumentOutOfRangeException.
    /// </summary>
    public static string TranslateToCzech(EnUloha documentType)
    {
        return documentType switch
        {
            EnUloha.FakturyVydane => "Faktury vydané",
            EnUloha.ObjednavkyDodavatelske => "Objednávky dodatavelské",
            EnUloha.PohledavkyAPoplatky => "Pohledávky a poplatky",
            EnUloha.FakturyDosle => "Faktury došlé",
            EnUloha.Ucetnictvi => "Účetnictví",
            EnUloha.Majetek => "Majetek",
            EnUloha.Sklady => "Sklady",
            EnUloha.DrobnyMajetek => "Drobný majetek",
            EnUloha.Pokladna => "Pokladna",
            EnUloha.Rozpocet => "Rozpočet",
            EnUloha.Banka => "Banka",
            EnUloha.Vykaznictvi => "Vykaznictví",
            EnUloha.Schvalovani => "Schvalování",
            EnUloha.Matrika => "Matrika",
            EnUloha.VidimaceLegalizace => "Vidimace legalizace",
            EnUloha.Jine => "Jiné",
            _ => throw new ArgumentOutOfRangeException(nameof(documentType), documentType, null)
        };
    }

    /// <summary>
    /// Reverse of TranslateToCzech with exact, case-sensitive matching. "banka", a label with extra
    /// spaces, or a null argument all fall through to the discard and return null.
    /// </summary>
    public static EnUloha? GetUloha(string documentType)
    {
        return documentType switch
        {
            "Faktury vydané" => EnUloha.FakturyVydane,
            "Objednávky dodatavelské" => EnUloha.ObjednavkyDodavatelske,
            "Pohledávky a poplatky" => EnUloha.PohledavkyAPoplatky,
            "Faktury došlé" => EnUloha.FakturyDosle,
            "Účetnictví" => EnUloha.Ucetnictvi,
            "Majetek" => EnUloha.Majetek,
            "Sklady" => EnUloha.Sklady,
            "Drobný majetek" => EnUloha.DrobnyMajetek,
            "Pokladna" => EnUloha.Pokladna,
            "Rozpočet" => EnUloha.Rozpocet,
            "Banka" => EnUloha.Banka,
            "Vykaznictví" => EnUloha.Vykaznictvi,
            "Schvalování" => EnUloha.Schvalovani,
            "Matrika" => EnUloha.Matrika,
            "Vidimace legalizace" => EnUloha.VidimaceLegalizace,
            "Jiné" => EnUloha.Jine,
            _ => null,
        };
    }
}
