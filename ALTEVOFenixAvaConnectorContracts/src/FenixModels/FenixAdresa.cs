/*
 * Maps rows of fenix.kdf_adresa, keyed by the int column adresa, onto an Entity Framework entity
 * that holds the parts of an address in separate columns. Several property names differ from their
 * column names, such as CastObec for nazco; the [Column] name is the one SQL uses.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("kdf_adresa", Schema = "fenix")]
    public class FenixAdresa
    {
        [Key]
        [Column("adresa", TypeName = "int")]
        public int Adresa { get; set; }

        /// <summary>
        /// The postal code is held as a nullable int, so any leading zero or spacing in it is not
        /// kept.
        /// </summary>
        [Column("psc")]
        public int? Psc { get; set; }

        /// <summary>
        /// char(48) is fixed width, so stored values come back padded with trailing spaces up to 48
        /// characters; trim them before comparing or showing them.
        /// </summary>
        [Column("obec", TypeName = "char(48)")]
        public string? Obec { get; set; }

        [Column("nazco", TypeName = "varchar(48)")]
        public string? CastObec { get; set; }

        [Column("ulice", TypeName = "char(48)")]
        public string? Ulice { get; set; }

        [Column("cisdom")]
        public int? Cisdom { get; set; }

        [Column("znakdc", TypeName = "char(1)")]
        public string? TypCislaDomu { get; set; }

        [Column("ciso", TypeName = "smallint")]
        public short? CisOrientacni { get; set; }

        [Column("porc", TypeName = "char(1)")]
        public string? ZnakCisOrientacni { get; set; }

        [Column("nazmescast", TypeName = "varchar(48)")]
        public string? NazMesCast { get; set; }

        [Column("dodaci_posta", TypeName = "varchar(48)")]
        public string? DodaciPosta { get; set; }

        [Column("po_box", TypeName = "varchar(50)")]
        public string? PoBox { get; set; }

        [Column("typ_adresy", TypeName = "char(1)")]
        public string? TypAdresy { get; set; }

        [Column("cislo_bytu", TypeName = "varchar(3)")]
        public string? CisloBytu { get; set; }

        [Column("naz_okr", TypeName = "varchar(3)")]
        public string? NazOkr { get; set; }
    }
}
