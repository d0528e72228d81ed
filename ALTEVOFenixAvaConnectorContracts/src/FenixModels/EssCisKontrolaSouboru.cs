/*
 * Maps one row of the ess_cis_kontrola_souboru table. It pairs a file extension of at most 10
 * characters with a MIME type, plus a stored char(1) flag that Povoleno exposes as a bool.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_cis_kontrola_souboru", Schema = "fenix")]
    public class EssCisKontrolaSouboru
    {
        [Key]
        [Column("id")]
        public int Id { get; set; }

        [Required]
        [StringLength(10)]
        [Column("pripona", TypeName = "nvarchar(10)")]
        public string Pripona { get; set; }

        [Required]
        [StringLength(100)]
        [Column("mime_type", TypeName = "nvarchar(100)")]
        public string MimeType { get; set; }

        [Required]
        [Column("povoleno", TypeName = "char(1)")]
        public string PovolenoValue { get; set; }

        /// <summary>
        /// Not stored. Only the exact text "1" reads as true, so "0", null or any other value reads
        /// false. Setting it writes "1" or "0".
        /// </summary>
        [NotMapped]
        public bool Povoleno
        {
            get { return PovolenoValue == "1"; }
            set { PovolenoValue = value ? "1" : "0"; }
        }

        [Column("datum_vytvoreni")]
        public DateTime DatumVytvoreni { get; set; }

        [Column("datum_aktualizace")]
        public DateTime DatumAktualizace { get; set; }

        [Column("ico_majitele")]
        public decimal? IcoMajitele { get; set; }
    }
}
