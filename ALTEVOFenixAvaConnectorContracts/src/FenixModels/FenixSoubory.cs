/*
 * Maps the fenix.soubory table of stored files, with IdSoubor as key and the whole file content
 * held in the Obsah image column as a byte array.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("soubory", Schema = "fenix")]
    public class FenixSoubory
    {
        #region Properties
        [Key]
        [Column("id_soubor", TypeName = "int")]
        public int IdSoubor { get; set; }

        [Column("jmenosoub", TypeName = "varchar(250)")]
        public string JmenoSouboru { get; set; }

        [Column("popis", TypeName = "varchar(80)")]
        public string Popis { get; set; }

        [Column("obsah", TypeName = "image")]
        public byte[] Obsah { get; set; }

        /// <summary>
        /// NotMapped keeps ZobrazSoubor out of the table; it lives only on the in-memory object and
        /// reads false after loading.
        /// </summary>
        [NotMapped]
        public bool ZobrazSoubor { get; set; }
        #endregion
    }
}
