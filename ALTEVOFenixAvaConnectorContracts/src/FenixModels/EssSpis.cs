/*
 * Maps the fenix.ess_spis table, the parent record that EssDokument reaches through IdSpis. It
 * shares much of the document's shape: ess_hodnota_id and ess_zdroj_id columns, the owner IČO,
 * creation and edit timestamps, Fenix state and task enums, and optional classification ids. Only
 * the subject group is a navigation, loaded through IdVecnaSkupina into EssCisSpisovyPlan.
 * IdDruhDokumentu and IdSpisovyUzel stay plain integers.
 */
using System.ComponentModel.DataAnnotations.Schema;
using System.ComponentModel.DataAnnotations;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels

{

    [Table("ess_spis", Schema = "fenix")]
    public class EssSpis
    {
        [Key]
        [Column("id", TypeName = "int")]
        public int Id { get; set; }
        [Column("id_unique", TypeName = "uniqueidentifier")]
        public Guid? IdUnique { get; set; }
        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }
        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }
        [Column("ess_spisova_znacka", TypeName = "varchar(255)")]
        public string? EssSpisovaZnacka { get; set; }
        /// <summary>
        /// Uses the sStavSpisu enum, while the document's ess_stav column uses sStavDokumentu, so
        /// the two state values are not interchangeable.
        /// </summary>
        [Column("ess_stav", TypeName = "smallint")]
        public sStavSpisu? EssStav { get; set; }
        [Column("fenix_uzivatel_id", TypeName = "int")]
        public int? UzivatelId { get; set; }
        [Column("fenix_stav", TypeName = "smallint")]
        public EnFenixDokumentStav? FenixStav { get; set; }
        [Column("ess_zpusob_vedeni", TypeName = "smallint")]
        public short? EssZpusobVedeni { get; set; }
        [Column("nazev", TypeName = "varchar(255)")]
        public string? Nazev { get; set; }
        [Column("popis", TypeName = "varchar(255)")]
        public string? Popis { get; set; }
        [Column("datum_cas_zalozeni", TypeName = "datetime")]
        public DateTime? DatumCasZalozeni { get; set; } = null;
        [Column("datum_cas_edit", TypeName = "datetime")]
        public DateTime? DatumCasEdit { get; set; } = null;
        /// <summary>
        /// Uses decimal(10, 0) like the document's owner column, so the owner IČO of a file and of
        /// its documents compare directly.
        /// </summary>
        [Column("ico_majitele", TypeName = "decimal(10, 0)")]
        public decimal? IcoMajitele { get; set; } = null;
        
        [Column("id_vecna_skupina", TypeName = "int")]
        public int? IdVecnaSkupina { get; set; } 
        /// <summary>
        /// Stays null when IdVecnaSkupina is null or the plan row was not loaded.
        /// </summary>
        [ForeignKey("IdVecnaSkupina")]
        public EssCisSpisovyPlan? VecnaSkupina { get; set; } 
        
        [Column("id_druh_dokumentu", TypeName = "int")]
        public int? IdDruhDokumentu { get; set; }
        
        [Column("id_spisovy_uzel", TypeName = "int")]
        public int? IdSpisovyUzel { get; set; }

        [Column("fenix_uloha", TypeName = "smallint")]
        public EnUloha? FenixUloha { get; set; }

        [Column("ess_drzeni", TypeName = "smallint")]
        public EnESSDrzeni? EssDrzeni { get; set; }
    }
}
