/*
 * Maps one row of the ess_cis_druh_zasilky table. It holds an id string of up to 40 characters, a
 * text of up to 100 characters and a one-character Systemovy value, all nullable.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_druh_zasilky", Schema = "fenix")]
    public class EssCisDruhZasilky
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("druh_zasilky_id", TypeName = "varchar(40)")]
        public string? DruhZasilkyId { get; set; }

        [Column("druh_zasilky_text", TypeName = "varchar(100)")]
        public string? DruhZasilkyText { get; set; }

        [Column("systemovy", TypeName = "varchar(1)")]
        public string? Systemovy { get; set; }

    }
}
