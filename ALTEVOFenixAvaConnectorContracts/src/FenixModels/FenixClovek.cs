/*
 * Maps rows of fenix.clovek onto an Entity Framework type with nullable columns for ICO, note,
 * name parts, titles, birth date and place, contact text and an int adresa column. It has nearly
 * the same shape as FenixCiziClovek.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("clovek", Schema = "fenix")]
    public class FenixClovek
    {
        /// <summary>
        /// No property has [Key] or a conventional key name, so no primary key comes from
        /// attributes or conventions.
        /// </summary>
        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal? Ico { get; set; }

        [Column("poznamka", TypeName = "char(50)")]
        public string? Poznamka { get; set; }

        /// <summary>
        /// char columns such as prijmeni and jmeno are fixed width, so values come back padded with
        /// trailing spaces.
        /// </summary>
        [Column("prijmeni", TypeName = "char(36)")]
        public string? Prijmeni { get; set; }

        [Column("jmeno", TypeName = "char(24)")]
        public string? Jmeno { get; set; }

        [Column("titul_pred", TypeName = "varchar(35)")]
        public string? titulPred { get; set; }

        [Column("titul_za", TypeName = "varchar(10)")]
        public string? TitulZa { get; set; }

        [Column("dat_nar")]
        public DateTime? DatNar { get; set; }

        [Column("mistonar", TypeName = "char(48)")]
        public string? MistoNar { get; set; }

        [Column("telefon", TypeName = "char(50)")]
        public string? Telefon { get; set; }

        [Column("fax", TypeName = "char(50)")]
        public string? Fax { get; set; }

        [Column("internet_adresa", TypeName = "char(50)")]
        public string? InternetAdresa { get; set; }

        [Column("adresa")]
        public int? Adresa { get; set; }
    }
}
