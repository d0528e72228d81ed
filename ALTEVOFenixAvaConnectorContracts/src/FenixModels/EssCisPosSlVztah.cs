/*
 * Maps one row of the ess_cis_pos_sl_vztah table, pairing an IdZpusobVypraveni with an
 * IdPostovniSluzba as plain integers with no navigation properties.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_pos_sl_vztah", Schema = "fenix")]
    public class EssCisPosSlVztah
    {
        [Key]
        [Column("id")]
        public int Id { get; set; }

        [Column("id_zpusob_vypraveni")]
        [Required]
        public int IdZpusobVypraveni { get; set; }

        [Column("id_postovni_sluzba")]
        [Required]
        public int IdPostovniSluzba { get; set; }
    }
}
