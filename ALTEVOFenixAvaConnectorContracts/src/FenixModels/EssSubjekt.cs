using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;


namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels


{
    /// <summary>
    /// Subject table holding either an organisation (Nazev, Ico, DicIco) or a person (Jmeno,
    /// Prijmeni, titles, DatumNarozeni); the columns are nullable, so which ones are filled is not
    /// enforced here.
    /// </summary>
    [Table("ess_subjekt", Schema = "fenix")]
    public class EssSubjekt
    {
        [Key]
        [Column("id")]
        public int Id { get; set; }
        [Column("id_unique", TypeName = "uniqueidentifier")]
        public Guid? IdUnique { get; set; }
        
        /// <summary>
        /// Identifikační číslo osoby (IČO) zastupující daný subjekt.
        /// IČO může být 8-místné (u podnikajících fyzických osob) a je vydáváno ČSÚ.
        /// Pro agendu se IČO použije hodnota generovaná agendou.
        /// Pro uzel - je ke zpracování použito vnitřní proměnné s hodnotou uzel.
        /// </summary>
        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal? Ico { get; set; } = null;
        [Column("nazev", TypeName = "varchar(255)")]
        public string? Nazev { get; set; }
        [Column("prijmeni", TypeName = "varchar(100)")]
        public string? Prijmeni { get; set; }
        [Column("jmeno", TypeName = "varchar(100)")]
        public string? Jmeno { get; set; }
        [Column("datum_narozeni")]
        public DateTime? DatumNarozeni { get; set; }

        /// <summary>
        /// Titul před jménem nebo příjmením osoby splňující definici z SSL (jsou-li uvedeny obě skupiny subjektu a osoby, je v SSL atributu v subjektu uvedeno oba typy os. údajů osoby; v tabulce subjektu máme zvlášť jméno, jméno druhé, příjmení a příjmení druhé) u fyzické osoby. Např. Ing., MUDr. apod.
        /// </summary>
        [Column("titul_pred", TypeName = "varchar(50)")]
        public string? titulPred { get; set; }

        /// <summary>
        /// Označení titulu za jménem nebo příjmením osoby splňující definici z SSL (jsou-li uvedeny obě skupiny subjektu a osoby, je v SSL atributu v subjektu uvedeno oba typy os. údajů osoby; v tabulce subjektu máme zvlášť jméno, jméno druhé, příjmení a příjmení druhé) u fyzické osoby. Např.: MBA, Ph.D. apod.
        /// </summary>
        [Column("titul_za", TypeName = "varchar(20)")]
        public string? TitulZa { get; set; }

        /// <summary>
        /// Druh subjektu
        /// </summary>
        [Column("typ_subjektu", TypeName = "smallint")]
        public short SubjektTyp { get; set; }
        /// <summary>
        /// varchar(30) rather than decimal, so a VAT number with a country prefix can be stored as
        /// text alongside the numeric Ico.
        /// </summary>
        [Column("dic_ico", TypeName = "varchar(30)")]
        public string? DicIco { get; set; }
        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }
        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }
        [Column("datum_cas_zalozeni", TypeName = "datetime")]
        public DateTime? DatumCasZalozeni { get; set; } = null;
        [Column("datum_cas_edit", TypeName = "datetime")]
        public DateTime? DatumCasEdit { get; set; } = null;
        /// <summary>
        /// Indikuje zda je daný subjekt plátce DPH.
        /// </summary>
        [Column("platce_dph")]
        public string? PlatceDph { get; set; }

        /// <summary>
        /// Identifikační číslo osoby (IČO) majitele daného subjketu.
        /// </summary>
        [Column("ico_majitele", TypeName = "decimal(10, 0)")]
        public decimal? IcoMajitele { get; set; } = null;

        /// <summary>
        /// Initialised to an empty list so the collection is never null on a newly constructed
        /// subject.
        /// </summary>
        public virtual ICollection<EssZasilka> Zasilky { get; set; } = new List<EssZasilka>();
    }
}
