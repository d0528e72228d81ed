/*
 * Maps one row of the ess_cis_postovni_sluzba table, shaped like EssCisDruhZasilky. It holds a
 * nullable id string of up to 40 characters, a text of up to 100 and a one-character Systemovy
 * value.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_postovni_sluzba", Schema = "fenix")]
    public class EssCisPostovniSluzba
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("postovni_sluzba_id", TypeName = "varchar(40)")]
        public string? PostovniSluzbaId { get; set; }

        [Column("postovni_sluzba_text", TypeName = "varchar(100)")]
        public string? PostovniSluzbaText { get; set; }

        [Column("systemovy", TypeName = "varchar(1)")]
        public string? Systemovy { get; set; }

    }
}
