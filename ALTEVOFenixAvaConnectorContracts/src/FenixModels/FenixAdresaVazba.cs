/*
 * Entity Framework mapping of one row of the fenix-schema link table, where each attribute fixes
 * the column name and SQL type of its property.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    /// <summary>
    /// Link table between kdf_ekosub and kdf_adresa; one subject can have several addresses.
    /// </summary>
    [Table("kdf_adresa_vazba", Schema = "fenix")]
    public class FenixAdresaVazba
    {
        [Key]
        [Column("id_adresa_vazba", TypeName = "int")]
        public int IdAdresaVazba { get; set; }

        /// <summary>
        /// Holds the linked address id as a plain int; no navigation property or foreign-key
        /// attribute is declared, so joins are written in queries.
        /// </summary>
        [Column("adresa", TypeName = "int")]
        public int IdAdresa { get; set; }

        [Column("ek_sub", TypeName = "int")]
        public int IdEkoSub { get; set; }

        /// <summary>
        /// Declared short to match the smallint column type named in the attribute.
        /// </summary>
        [Column("adr_typ", TypeName = "smallint")]
        public short AdresaTyp { get; set; }

        [Column("adr_master", TypeName = "smallint")]
        public short AdresaMaster { get; set; }
    }
}
