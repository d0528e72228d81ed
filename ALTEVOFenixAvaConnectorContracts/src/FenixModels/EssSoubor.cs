/*
 * Maps the fenix.ess_soubor table and defines a request model that names an IČO and a list of
 * attachment ids. Unlike the other ids here, IdDokument and IdSoubor are non-nullable, so every
 * row must carry both.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels

{

    [Table("ess_soubor", Schema = "fenix")]
    public class EssSoubor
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
        [Column("datum_cas_zalozeni", TypeName = "datetime")]
        public DateTime? DatumCasZalozeni { get; set; } = null;
        
        [Column("datum_cas_edit", TypeName = "datetime")]
        public DateTime? DatumCasEdit { get; set; } = null;

        /// <summary>
        /// Limited to varchar(50), narrower than the varchar(255) names in ess_dokument and
        /// ess_spis.
        /// </summary>
        [Column("nazev", TypeName = "varchar(50)")]
        public string? Nazev { get; set; }
        [Column("id_dokument", TypeName = "int")]
        public int IdDokument { get; set; }
        [Column("id_soubor", TypeName = "int")]
        public int IdSoubor { get; set; }


    }

    public class FenixSouborPublishRequestModel
    {
        public decimal FenixIco { get; set; }
        /// <summary>
        /// Nullable, so a request can omit the list entirely, which is distinct from sending an
        /// empty list.
        /// </summary>
        public List<int>? idFenixEssAttachments { get; set; }
    }
}
