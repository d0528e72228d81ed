/*
 * Maps one row of the ess_adresa_vazba table, which links an EssAdresa row to a separate integer
 * id and a smallint type value.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_adresa_vazba", Schema = "fenix")]
    public class EssAdresaVazba
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("id_adresa", TypeName = "int")]
        public int? IdAdresa { get; set; }

        [Column("fenix_adresa_id", TypeName = "int")]
        public int? IdAdresaFenix { get; set; }

        [Column("fenix_subjekt_typ", TypeName = "smallint")]
        public short? FenixSubjektTyp { get; set; }

        /// <summary>
        /// Resolved by matching IdAdresa against EssAdresa.Id. A null IdAdresa leaves Adresa null.
        /// </summary>
        [ForeignKey("IdAdresa")]
        public EssAdresa? Adresa { get; set; }

    }
}
