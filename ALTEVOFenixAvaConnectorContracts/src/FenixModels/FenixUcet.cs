/*
 * Maps rows of fenix.kdd_ucet, keyed by the int column ucet, onto an Entity Framework entity. The
 * entity holds account number fields, a bank code, recipient bank details, a specific symbol, a
 * country id, an order number and three dates.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("kdd_ucet", Schema = "fenix")]
    public class FenixUcet
    {
        [Key]
        [Column("ucet", TypeName = "int")]
        public int IdUcet { get; set; }

        /// <summary>
        /// Column ek_sub matches FenixEkoSub's key column, but no [ForeignKey] or navigation is
        /// declared, so any join is written in queries. Because the property is non-nullable, every
        /// row must have a value.
        /// </summary>
        [Column("ek_sub", TypeName = "int")]
        public int IdEkoSub { get; set; }

        /// <summary>
        /// char(20) is fixed width, so values come back padded with trailing spaces.
        /// </summary>
        [Column("ucet1", TypeName = "char(20)")]
        public string? Ucet1 { get; set; }

        [Column("kod_ban", TypeName = "smallint")]
        public int KodBan { get; set; }

        [Column("pob", TypeName = "char(30)")]
        public string? Pob { get; set; }

        [Column("ucet_d", TypeName = "char(20)")]
        public string? UcetD { get; set; }

        /// <summary>
        /// KodBan, Stav and TypUctu are non-nullable ints over smallint columns, so a NULL in those
        /// columns cannot be loaded.
        /// </summary>
        [Column("stav", TypeName = "smallint")]
        public int Stav { get; set; }

        [Column("typ_uctu", TypeName = "smallint")]
        public int TypUctu { get; set; }

        [Column("ucet_zahranici", TypeName = "varchar(34)")]
        public string? UcetZahranici { get; set; }

        [Column("ban_prijemce_jm", TypeName = "varchar(35)")]
        public string? BanPrijemceJm { get; set; }

        [Column("ban_prijemce_ulice", TypeName = "varchar(35)")]
        public string? BanPrijemceUlice { get; set; }

        [Column("ban_prijemce_mesto_st", TypeName = "varchar(35)")]
        public string? BanPrijemceMestoSt { get; set; }

        [Column("ban_prijemce_dopoln", TypeName = "varchar(35)")]
        public string? BanPrijemceDopoln { get; set; }

        /// <summary>
        /// A non-nullable decimal(10,0) holds whole numbers of up to ten digits, and a NULL in the
        /// column cannot be loaded.
        /// </summary>
        [Column("spec_sym", TypeName = "decimal(10,0)")]
        public decimal SpecSym { get; set; }

        [Column("bic", TypeName = "char(11)")]
        public string? Bic { get; set; }

        [Column("ban_prijemce_zip", TypeName = "char(10)")]
        public string? BanPrijemceZip { get; set; }

        [Column("id_zeme", TypeName = "int")]
        public int? IdZeme { get; set; }

        [Column("poradi", TypeName = "int")]
        public int? Poradi { get; set; }

        [Column("datum_zverejneni", TypeName = "datetime")]
        public DateTime? DatumZverejneni { get; set; }

        [Column("datum_zverejneni_konec", TypeName = "datetime")]
        public DateTime? DatumZverejneniKonec { get; set; }

        [Column("datum_overeni", TypeName = "datetime")]
        public DateTime? DatumOvereni { get; set; }
    }
}
