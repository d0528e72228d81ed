/*
 * Maps the fenix.uziv_pwd_tmr table, whose primary key IdUziv is also the foreign key to
 * FenixUzivatel, so each user has at most one row here. It holds char(1) flags, an email, a
 * password expiry time, TOTP fields, and attempt and lock times.
 */
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("uziv_pwd_tmr", Schema = "fenix")]
    public class FenixUzivatelOverovaci
    {
        #region Properties
        [Key]
        [Column("id_uziv", TypeName = "int")]
        public int IdUziv { get; set; }

        [Required]
        [Column("use_time_limited_pwd", TypeName = "char(1)")]
        public string UseTimeLimitedPwd { get; set; }

        [Required]
        [Column("email", TypeName = "varchar(50)")]
        public string Email { get; set; }

        [Required]
        [Column("temp_pwd_activated", TypeName = "char(1)")]
        public string TempPwdActivated { get; set; }

        /// <summary>
        /// Required on a nullable DateTime makes the column non-nullable and fails validation when
        /// the value is null, even though the CLR type allows it.
        /// </summary>
        [Required]
        [Column("pwd_expir_time", TypeName = "datetime")]
        public DateTime? PwdExpirTime { get; set; }

        [Column("totp", TypeName = "varchar(256)")]
        public string Totp { get; set; }

        [Column("totp_algorithm", TypeName = "varchar(12)")]
        public string TotpAlgorithm { get; set; }

        [Column("attempt_counter", TypeName = "smallint")]
        public short? AttemptCounter { get; set; }

        [Column("last_attempt", TypeName = "datetime")]
        public DateTime? LastAttempt { get; set; }

        [Column("locked_to", TypeName = "datetime")]
        public DateTime? LockedTo { get; set; }

        [ForeignKey(nameof(IdUziv))]
        public virtual FenixUzivatel Uzivatel { get; set; }
        #endregion
    }
}
