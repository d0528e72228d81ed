/*
 * Maps rows of fenix.pok_cizi_cl onto an Entity Framework type with nullable columns for ICO,
 * person type, note, name parts, titles, birth date, contact text and an int adresa column.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("pok_cizi_cl", Schema = "fenix")]
    public class FenixCiziClovek
    {
        /// <summary>
        /// No property carries [Key] and none is named Id or FenixCiziClovekId, so Entity
        /// Framework's attributes and conventions give this type no primary key.
        /// </summary>
        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal? Ico { get; set; }

        [Column("typ_os", TypeName = "char(1)")]
        public string? TypOsoby { get; set; }  // FO nebo PO

        [Column("poznamka", TypeName = "varchar(50)")]
        public string? Poznamka { get; set; }

        [Column("prijmeni", TypeName = "char(36)")]
        public string? Prijmeni { get; set; }

        [Column("jmeno", TypeName = "varchar(24)")]
        public string? Jmeno { get; set; }

        [Column("titul_pred", TypeName = "varchar(35)")]
        public string? titulPred { get; set; }

        [Column("titul_za", TypeName = "varchar(10)")]
        public string? TitulZa { get; set; }

        /// <summary>
        /// Read from the column narozeni, whereas FenixClovek maps its DatNar property to dat_nar.
        /// </summary>
        [Column("narozeni")]
        public DateTime? DatNar { get; set; }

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
