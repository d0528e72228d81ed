/*
 * Maps one row of the fenix.ess_zasilka table onto an Entity Framework entity through
 * data-annotation attributes. Each property reads and writes the column named in its [Column]
 * attribute, using the SQL type given there. Every property except the key is nullable, so a row
 * with NULL in any of those columns still loads. The four enum-typed properties are stored as
 * smallint numbers. Only IdSubjekt and IdDokument are tied to navigation properties; the other
 * integer reference columns stay plain numbers.
 */
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_zasilka", Schema = "fenix")]
    public class EssZasilka
    {
        /// <summary>
        /// The only non-nullable column and the primary key. Under Entity Framework's convention an
        /// int key is generated by the database on insert, so a new entity is added with Id left at
        /// 0.
        /// </summary>
        [Key]
        [Column("id", TypeName = "int")]
        public int Id { get; set; }

        [Column("id_unique", TypeName = "uniqueidentifier")]
        public Guid? IdUnique { get; set; }

        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }

        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }

        [Column("ess_datum_vypraveni", TypeName = "datetime")]
        public DateTime? EssDatumVypraveni { get; set; }

        [Column("ess_datum_doruceni", TypeName = "datetime")]
        public DateTime? EssDatumDoruceni { get; set; }

        [Column("ess_datum_stornovani", TypeName = "datetime")]
        public DateTime? EssDatumStornovani { get; set; }

        /// <summary>
        /// Stored as the enum's numeric value in a smallint column. Renumbering or reordering
        /// members of sStavZasilky therefore changes how existing rows are read, and the same holds
        /// for the other enum columns below.
        /// </summary>
        [Column("ess_stav", TypeName = "smallint")]
        public sStavZasilky? EssStav { get; set; }

        [Column("ess_smer", TypeName = "smallint")]
        public EnESSZasilkaSmer? EssSmer { get; set; }

        [Column("ess_dm_id", TypeName = "varchar(20)")]
        public string? EssDmId { get; set; }

        [Column("fenix_stav", TypeName = "smallint")]
        public EnFenixDokumentStav? FenixStav { get; set; }

        [Column("fenix_typ_adresy", TypeName = "smallint")]
        public EnFenixTypAdresy? FenixTypAdresy { get; set; }

        [Column("fenix_subjekt_nazev", TypeName = "varchar(255)")]
        public string? FenixSubjektNazev { get; set; }

        [Column("fenix_subjekt_adresa", TypeName = "varchar(255)")]
        public string? FenixSubjektAdresa { get; set; }

        [Column("datum_cas_zalozeni", TypeName = "datetime")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit", TypeName = "datetime")]
        public DateTime? DatumCasEdit { get; set; }

        [Column("id_dokument", TypeName = "int")]
        public int? IdDokument { get; set; }

        [Column("id_zpusob_vypraveni", TypeName = "int")]
        public int? IdZpusobVypraveni { get; set; }

        [Column("id_subjekt_vazba", TypeName = "int")]
        public int? IdSubjektVazba { get; set; }

        [Column("id_adresa_vazba", TypeName = "int")]
        public int? IdAdresaVazba { get; set; }

        [Column("id_adresa", TypeName = "int")]
        public int? IdAdresa { get; set; }

        [Column("id_subjekt", TypeName = "int")]
        public int? IdSubjekt { get; set; }

        [Column("ess_datum_predani", TypeName = "datetime")]
        public DateTime? EssDatumPredani { get; set; }

        /// <summary>
        /// Names IdSubjekt as this navigation's foreign key. Because IdSubjekt is nullable, the
        /// link is optional. Subjekt stays null until the related row is loaded, for example with
        /// Include or lazily through proxies, which virtual permits.
        /// </summary>
        [ForeignKey("IdSubjekt")]
        public virtual EssSubjekt? Subjekt { get; set; }

        [ForeignKey("IdDokument")]
        public virtual EssDokument? Dokument { get; set; }
    }
}
