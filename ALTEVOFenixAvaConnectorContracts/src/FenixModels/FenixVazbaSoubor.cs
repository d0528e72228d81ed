/*
 * Maps the fenix.vazba_soubor link table keyed by IdVazba; its id_soubor column has the same name
 * and type as the key of FenixSoubory.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("vazba_soubor", Schema = "fenix")]
    public class FenixVazbaSoubor
    {
        #region Properties
        [Key]
        [Column("id_vazba", TypeName = "int")]
        public int IdVazba { get; set; }

        [Column("id_soubor", TypeName = "int")]
        public int IdSoubor { get; set; }

        /// <summary>
        /// JmTabulky holds a table name as text and IdX an int id, with no foreign key declared for
        /// either.
        /// </summary>
        [Column("jm_tabulky", TypeName = "varchar(30)")]
        public string JmTabulky { get; set; }

        [Column("id_x", TypeName = "int")]
        public int IdX { get; set; }
        #endregion
    }
}
