/*
 * Maps the fenix.ess_subjekt_vazba table, which ties an EssSubjekt row to a Fenix-side subject
 * given by an id and a type.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_subjekt_vazba", Schema = "fenix")]
    public class EssSubjektVazba
    {
        [Key]
        [Column("id")]
        public int Id { get; set; }

        [Column("id_subjekt", TypeName = "int")]
        public int? idSubjekt { get; set; }

        [Column("fenix_subjekt_id", TypeName = "int")]
        public int? FenixSubjektId { get; set; }


        [Column("fenix_subjekt_typ", TypeName = "smallint")]
        public EnFenixSubejktTyp? FenixSubjektTyp { get; set; }

        /// <summary>
        /// Loaded through idSubjekt, and stays null when that id is null.
        /// </summary>
        [ForeignKey("idSubjekt")]
        public EssSubjekt? Subjekt { get; set; }
    }
}
