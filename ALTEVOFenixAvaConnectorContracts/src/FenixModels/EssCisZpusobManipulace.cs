/*
 * Maps one row of the ess_cis_zpusob_manipulace table, shaped like EssCisDruhZasilky.
 * EssCisZpusobVypraveni points at these rows through IdZpusobManipulace.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_zpusob_manipulace", Schema = "fenix")]
    public class EssCisZpusobManipulace
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("zpusob_manipulace_id", TypeName = "varchar(40)")]
        public string? ZpusobManipulaceId { get; set; }

        [Column("zpusob_manipulace_text", TypeName = "varchar(100)")]
        public string? ZpusobManipulaceText { get; set; }

        [Column("systemovy", TypeName = "varchar(1)")]
        public string? Systemovy { get; set; }



    }
}
