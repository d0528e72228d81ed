/*
 * Maps the fenix.poh_dluznik table to a class through data-annotation attributes, one property per
 * column, with IdDluznik as the primary key. Several property types differ from their column
 * types: ZTP and Duchodce are bool over smallint, Typ and Aktivni are int over smallint, and Ico
 * is a nullable decimal(10,0). Many text columns are fixed-length char(n), whose stored values are
 * space-padded to full width.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("poh_dluznik", Schema = "fenix")]
    public class FenixPohDluznik
    {
        #region Properties
        [Key]
        [Column("dluznik", TypeName = "int")]
        public int IdDluznik { get; set; }

        /// <summary>
        /// decimal(10,0) keeps whole numbers of up to ten digits with no fractional part; the
        /// property is null when the column is null.
        /// </summary>
        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal? Ico { get; set; }

        [Column("cis_dluz", TypeName = "char(10)")]
        public string Cislo { get; set; }

        [Column("jm_dluz", TypeName = "varchar(250)")]
        public string PrijmeniJmeno { get; set; }

        [Column("typ_dluz", TypeName = "smallint")]
        public int Typ { get; set; }

        /// <summary>
        /// Stored as smallint but exposed as bool, so the store type and CLR type must be converted
        /// for reads and writes.
        /// </summary>
        [Column("ztp", TypeName = "smallint")]
        public bool ZTP { get; set; }

        [Column("duch", TypeName = "smallint")]
        public bool Duchodce { get; set; }

        /// <summary>
        /// IdAdresa and IdPrevReg are plain int ids with no navigation property or ForeignKey
        /// attribute declared on this class.
        /// </summary>
        [Column("adresa", TypeName = "int")]
        public int IdAdresa { get; set; }

        [Column("prev_reg", TypeName = "int")]
        public int IdPrevReg { get; set; }

        [Column("evidence", TypeName = "char(1)")]
        public string Evidence { get; set; }

        [Column("akt_dluznik", TypeName = "smallint")]
        public int Aktivni { get; set; }

        [Column("id_zeme", TypeName = "smallint")]
        public int IdZeme { get; set; }

        [Column("narozeni", TypeName = "datetime")]
        public DateTime? DatumNarozeni { get; set; }

        /// <summary>
        /// Prijmeni and Jmeno are char(36) and char(24), so a shorter name comes back padded with
        /// trailing spaces, for example a four-letter value read from char(24) is 24 characters
        /// long.
        /// </summary>
        [Column("prijmeni", TypeName = "char(36)")]
        public string Prijmeni { get; set; }

        [Column("jmeno", TypeName = "char(24)")]
        public string Jmeno { get; set; }

        [Column("titul_pred", TypeName = "varchar(35)")]
        public string TitulPred { get; set; }

        [Column("titul_za", TypeName = "varchar(10)")]
        public string TitulZa { get; set; }

        [Column("ukonceni", TypeName = "datetime")]
        public DateTime? DatumUkonceni { get; set; }

        [Column("spojcislo", TypeName = "char(10)")]
        public string SpojovaciCislo { get; set; }

        [Column("cislo_pro_trideni", TypeName = "char(10)")]
        public string CisloProTrideni { get; set; }

        [Column("aifo", TypeName = "char(36)")]
        public string Aifo { get; set; }

        [Column("uloha_aifo", TypeName = "char(3)")]
        public string UlohaAifo { get; set; }

        [Column("centralni_reg_aktualizace", TypeName = "datetime")]
        public DateTime? CentralniRegistrAktualizace { get; set; }

        [Column("centralni_reg_overeni", TypeName = "datetime")]
        public DateTime? CentralniRegistrOvereni { get; set; }

        [Column("aifo_overeni", TypeName = "datetime")]
        public DateTime? AifoOvereni { get; set; }

        [Column("kod_agendy", TypeName = "varchar(15)")]
        public string KodAgendy { get; set; }

        /// <summary>
        /// The four ActiveZR columns are nullable, unlike Aktivni, so code reading them must handle
        /// null.
        /// </summary>
        [Column("active_zr", TypeName = "smallint")]
        public int? ActiveZR { get; set; }

        [Column("active_zr_nabyti", TypeName = "smallint")]
        public int? ActiveZRNabyti { get; set; }

        [Column("active_zr_hodnoty", TypeName = "int")]
        public int? ActiveZRHodnoty { get; set; }

        [Column("active_zr_notifik", TypeName = "smallint")]
        public int? ActiveZRNotifik { get; set; }

        [Column("telefon", TypeName = "char(50)")]
        public string Telefon { get; set; }

        [Column("fax", TypeName = "char(50)")]
        public string Fax { get; set; }

        [Column("internet_adresa", TypeName = "char(50)")]
        public string InternetAdresa { get; set; }

        [Column("id_ds", TypeName = "char(7)")]
        public string IdDs { get; set; }
        #endregion
    }
}
