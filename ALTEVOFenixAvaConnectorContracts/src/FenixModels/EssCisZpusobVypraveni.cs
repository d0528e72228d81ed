/*
 * Maps one row of the ess_cis_zpusob_vypraveni table and joins it to one EssCisZpusobManipulace
 * row and one EssCisDruhZasilky row through nullable integer keys. It also holds names,
 * timestamps, an owner number, and a numeric state that EssStavStr shows as text.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_zpusob_vypraveni", Schema = "fenix")]
    public class EssCisZpusobVypraveni
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("id_unique")]
        public Guid? UniqueId { get; set; }

        [Column("nazev", TypeName = "varchar(100)")]
        public string? Nazev { get; set; }

        [Column("id_zpusob_manipulace")]
        public int? IdZpusobManipulace { get; set; }

        [Column("id_druh_zasilky")]
        public int? IdDruhZasilky { get; set; }

        /// <summary>
        /// Free string of up to 255 characters, separate from the EssCisPosSlVztah pairs; nothing
        /// here parses it.
        /// </summary>
        [Column("postovni_sluzby_id", TypeName = "varchar(255)")]
        public string? PostovniSluzbyId { get; set; }

        [Column("datum_cas_zalozeni")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit")]
        public DateTime? DatumCasUpravy { get; set; }

        [Column("ico_majitele")]
        public decimal? IcoMajitele { get; set; }

        [Column("ess_stav")]
        public short? EssStav { get; set; }

        [NotMapped]
        public string EssStavStr
        {
            get => EssStav.HasValue && EssStav != 0 ? "Aktivní" : "Neaktivní";
            set => EssStav = (short)(("Aktivní" == value) ? 10 : 0);
        }

        [Column("zpusob_vypraveni")]
        public string? ZpusobVypraveni { get; set; }

        /// <summary>
        /// Each navigation resolves to the row whose Id equals the named key property. A null key
        /// leaves the navigation null.
        /// </summary>
        [ForeignKey("IdZpusobManipulace")]
        public EssCisZpusobManipulace? EssCisZpusobManipulace { get; set; }
        [ForeignKey("IdDruhZasilky")]
        public EssCisDruhZasilky? EssCisDruhZasilky { get; set; }

    }
}
