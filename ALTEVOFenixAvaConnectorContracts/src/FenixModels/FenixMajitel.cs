/*
 * Maps rows of fenix.majitel onto an Entity Framework type with ICO, organisation names, tax
 * number parts, person type, a pldph flag and an adresa column.
 */
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("majitel", Schema = "fenix")]  
    public class FenixMajitel
    {
        /// <summary>
        /// Ico, Dic, TypOs, PlatceDph and Adresa are value types without ?, so a NULL in those
        /// columns cannot be loaded. No property carries [Key].
        /// </summary>
        [Column("ico", TypeName = "decimal(10,0)")]
        public decimal Ico { get; set; }

        [Column("naz_org", TypeName = "char(30)")]
        public string NazevOrganizace { get; set; }

        [Column("dic", TypeName = "smallint")]
        public short Dic { get; set; }

        [Column("dic_eu", TypeName = "char(2)")]
        public string DicEu { get; set; }

        [Column("dic_ico", TypeName = "char(12)")]
        public string DicIco { get; set; }

        [Column("typ_os", TypeName = "char(1)")]
        public char TypOs { get; set; }

        [Column("pldph", TypeName = "char(1)")]
        public char PlatceDph { get; set; }

        [Column("adresa")]
        public int Adresa { get; set; }

        [Column("naz_org1r", TypeName = "varchar(128)")]
        public string NazevOrganizace1R { get; set; }

        [Column("naz_org2r", TypeName = "varchar(128)")]
        public string NazevOrganizace2R { get; set; }
    }
}
