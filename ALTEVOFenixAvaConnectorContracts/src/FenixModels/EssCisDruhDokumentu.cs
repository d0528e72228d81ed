/*
 * Maps one row of the ess_cis_druh_dokumentu table. It holds names, external source and value ids,
 * timestamps, an owner number, and a numeric state that EssStavStr shows as text.
 */
using ALTEVO.FenixAvaConnector.Contracts;
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_druh_dokumentu", Schema = "fenix")]
    public class EssCisDruhDokumentu
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("id_unique")]
        public Guid? UniqueId { get; set; }

        [Column("nazev", TypeName = "varchar(255)")]
        public string? Nazev { get; set; }

        [Column("druh_dokumentu", TypeName = "varchar(100)")]
        public string? DruhDokumentu { get; set; }

        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }

        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }

        [Column("datum_cas_zalozeni")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit")]
        public DateTime? DatumCasUpravy { get; set; }

        [Column("ico_majitele")]
        public decimal? IcoMajitele { get; set; }

        [Column("ess_stav")]
        public short? EssStav { get; set; }

        /// <summary>
        /// Text view of EssStav that is not stored. Any non-null, non-zero state reads "Aktivní",
        /// and null or 0 reads "Neaktivní". Writing exactly "Aktivní" stores 10 and any other text
        /// stores 0, so a stored 5 that is read and written back becomes 10.
        /// </summary>
        [NotMapped]
        public string EssStavStr
        {
            get => EssStav.HasValue && EssStav != 0 ? "Aktivní" : "Neaktivní";
            set => EssStav = (short)(("Aktivní" == value) ? 10 : 0);
        }

    }
}
