/*
 * Maps rows of fenix.kdf_ekosub, keyed by the int column ek_sub, onto an Entity Framework entity.
 * The entity holds organisation name, ICO, tax numbers, person type, contact text, name parts,
 * titles, birth date, a country name, id_ds, a pldph flag and an activity type. Every column
 * except the key and Pldph is nullable.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("kdf_ekosub", Schema = "fenix")]
    public class FenixEkoSub
    {
        [Key]
        [Column("ek_sub", TypeName = "int")]
        public int IdEkoSub { get; set; }

        [Column("naz_org", TypeName = "varchar(128)")]
        public string? NazevOrganizace { get; set; }

        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal? Ico { get; set; }

        /// <summary>
        /// Reads the varchar(30) column dic_ico. FenixMajitel instead splits this data into a
        /// smallint dic column and a char(12) dic_ico column.
        /// </summary>
        [Column("dic_ico", TypeName = "varchar(30)")]
        public string? Dic { get; set; }

        [Column("dic_eu", TypeName = "char(2)")]
        public string? DicEu { get; set; }

        [Column("typ_os", TypeName = "char(1)")]
        public string? TypOsoby { get; set; } // FO nebo PO

        [Column("telefon", TypeName = "varchar(20)")]
        public string? Telefon { get; set; }

        [Column("fax", TypeName = "varchar(20)")]
        public string? Fax { get; set; }

        [Column("internet_adresa", TypeName = "varchar(60)")]
        public string? InternetAdresa { get; set; }

        [Column("poznamka", TypeName = "varchar(255)")]
        public string? Poznamka { get; set; }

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

        [Column("nazev", TypeName = "varchar(50)")]
        public string? NazevZeme { get; set; }

        [Column("id_ds", TypeName = "char(7)")]
        public string? IdDs { get; set; }

        /// <summary>
        /// A non-nullable char, so a row whose pldph is NULL cannot be loaded into this type. A new
        /// instance holds '\0' until Pldph is set.
        /// </summary>
        [Column("pldph", TypeName = "char(1)")]
        public char Pldph { get; set; }

        [Column("typ_cinnosti", TypeName = "smallint")]
        public int? TypCinnosti { get; set; }
    }
}
