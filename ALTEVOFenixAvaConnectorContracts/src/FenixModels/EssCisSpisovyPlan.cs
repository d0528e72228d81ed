/*
 * Maps one row of the ess_cis_spisovy_plan table. It carries names, codes, external ids, opening,
 * closing and edit dates, and three numeric flags exposed through unmapped wrapper properties. The
 * wrappers convert between the stored smallint values and a bool or text for callers. Only the
 * mapped columns are persisted.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_spisovy_plan", Schema = "fenix")]
    public class EssCisSpisovyPlan
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("nazev", TypeName = "varchar(255)")]
        public string? Nazev { get; set; }

        [Column("spisovy_plan", TypeName = "varchar(100)")]
        public string? SpisovyPlan { get; set; }

        [Column("spisovy_znak", TypeName = "varchar(20)")]
        public string? SpisovyPlanZnak { get; set; }

        /// <summary>
        /// A char(1) column held as a string, so it carries one character or null.
        /// </summary>
        [Column("skartacni_znak", TypeName = "char(1)")]
        public string? SkartacniZnak { get; set; }

        [Column("skartacni_lhuta")]
        public short? SkartacniLhuta { get; set; }

        [Column("spousteci_udalost")]
        public string? SpousteciUdalost { get; set; }

        [Column("id_unique")]
        public Guid? UniqueId { get; set; }

        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }

        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }

        [Column("ess_hodnota_id_sr", TypeName = "varchar(50)")]
        public string? EssHodnotaIdSr { get; set; }

        [Column("datum_cas_zalozeni")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit")]
        public DateTime? DatumCasUpravy { get; set; }

        [Column("datum_otevreni")]
        public DateTime? datumOtevreni { get; set; }

        [Column("datum_uzavreni")]
        public DateTime? DatumUzavreni { get; set; }

        [Column("trvaly_skartacni_souhlas")]
        public short? TrvalySkartacniSouhlasValue { get; set; }

        /// <summary>
        /// Not stored. It reads true for any value other than 0, and a null column also reads true,
        /// because the lifted != of null and 0 yields true. Setting it writes 1 or 0.
        /// </summary>
        [NotMapped]
        public bool TrvalySkartacniSouhlas
        {
            get => this.TrvalySkartacniSouhlasValue != 0;
            set => this.TrvalySkartacniSouhlasValue = (short)(value ? 1 : 0);
        }

        [Column("urceno_pro_typovy_spis")]
        public short? UrcenoProTypovySpisValue { get; set; }

        /// <summary>
        /// Same mapping as TrvalySkartacniSouhlas. Only 0 reads false; 1, any other value, and null
        /// all read true.
        /// </summary>
        [NotMapped]
        public bool UrcenoProTypovySpis
        {
            get => this.UrcenoProTypovySpisValue != 0;
            set => this.UrcenoProTypovySpisValue = (short)(value ? 1 : 0);
        }

        [Column("zpusob_vedeni")]
        public short? ZpusobVedeni { get; set; }

        [Column("jednoduchy_spisovy_znak", TypeName = "varchar(20)")]
        public string? JednoduchySpisovyZnak { get; set; }

        [Column("ico_majitele")]
        public decimal? IcoMajitele { get; set; }

        [Column("ess_stav")]
        public short? EssStav { get; set; }

        /// <summary>
        /// Text view of EssStav. Null or 0 reads "Neaktivní" and any other value reads "Aktivní".
        /// Writing exactly "Aktivní" stores 10, and anything else stores 0.
        /// </summary>
        [NotMapped]
        public string EssStavStr
        {
            get => EssStav.HasValue && EssStav != 0 ? "Aktivní" : "Neaktivní";
            set => EssStav = (short)(("Aktivní" == value) ? 10 : 0);
        }




    }
}
