/*
 * Maps the fenix.uzivatel table with IdUziv as key; FenixUzivatelOverovaci refers back to it
 * through the same id.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("uzivatel", Schema = "fenix")]
    public class FenixUzivatel
    {
        #region Properties
        [Key]
        [Column("id_uziv", TypeName = "int")]
        public int IdUziv { get; set; }

        /// <summary>
        /// char(20) pads logins shorter than twenty characters with trailing spaces, so comparisons
        /// need trimmed values.
        /// </summary>
        [Column("login_uziv", TypeName = "char(20)")]
        public string LoginUziv { get; set; }

        [Column("typ_uziv", TypeName = "smallint")]
        public short? TypUziv { get; set; }

        [Column("popis_uziv", TypeName = "char(70)")]
        public string PopisUziv { get; set; }
        #endregion
    }
}
