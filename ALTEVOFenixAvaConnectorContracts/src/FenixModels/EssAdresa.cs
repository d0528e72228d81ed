/*
 * Maps one row of the ess_adresa table. The row holds an email and a DatovaSchrankal value of at
 * most 7 characters, and is linked to a subject by IdSubjekt. It also carries creation and edit
 * timestamps, an owner number and two external id strings.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ess_adresa", Schema = "fenix")]
    public class EssAdresa
    {
        [Key, Column("id")]
        public int Id { get; set; }

        [Column("id_unique")]
        public Guid? IdUnique { get; set; }

        [Column("fenix_typ_adresy")]
        public short FenixTypAdresy { get; set; }

        [Column("email")]
        [MaxLength(100)]  // string with the specified length constraint
        public string? Email { get; set; }

        [Column("datova_schrankal")]
        [MaxLength(7)]  // string with the specified length constraint
        public string? DatovaSchrankal { get; set; }

        [Column("id_subjekt")]
        public int? IdSubjekt { get; set; }

        [Column("datum_cas_zalozeni")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("datum_cas_edit")]
        public DateTime? DatumCasEdit { get; set; }

        /// <summary>
        /// decimal(10, 0) holds whole numbers of up to 10 digits, such as 12345678, and has no
        /// fractional part.
        /// </summary>
        [Column("ico_majitele", TypeName = "decimal(10, 0)")]
        public decimal? IcoMajitele { get; set; }

        [Column("ess_hodnota_id", TypeName = "varchar(50)")]
        public string? EssHodnotaId { get; set; }

        [Column("ess_zdroj_id", TypeName = "varchar(50)")]
        public string? EssZdrojId { get; set; }
    }
}
