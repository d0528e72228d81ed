/*
 * Maps one row of the ess_cis_spisovy_uzel table. It holds a code of up to 50 characters, a name,
 * timestamps, an owner number and a numeric state.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_spisovy_uzel", Schema = "fenix")]
    public class EssCisSpisovyUzel
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("id_unique")]
        public Guid? UniqueId { get; set; }

        [Column("spisovy_uzel", TypeName = "varchar(50)")]
        public string? SpisovyUzel { get; set; }

        [Column("nazev", TypeName = "varchar(255)")]
        public string? Nazev { get; set; }

        [Column("datum_cas_zalozeni")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit")]
        public DateTime? DatumCasUpravy { get; set; }

        [Column("ico_majitele")]
        public decimal? IcoMajitele { get; set; }

        [Column("ess_stav")]
        public short? EssStav { get; set; }

        /// <summary>
        /// Text view of EssStav that is not stored. A non-null, non-zero value reads "Aktivní",
        /// otherwise "Neaktivní". Only the exact text "Aktivní" writes 10; anything else writes 0.
        /// </summary>
        [NotMapped]
        public string EssStavStr
        { 
            get => EssStav.HasValue && EssStav != 0 ? "Aktivní" : "Neaktivní";
            set => EssStav = (short)(("Aktivní" == value) ? 10 : 0);
        }

    }
}
