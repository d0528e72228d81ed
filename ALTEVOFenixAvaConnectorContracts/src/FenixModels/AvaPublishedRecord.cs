/*
 * Maps one row of the ava_published_record table. The row ties a record's model GUID, record GUID
 * and external id to its name, a deletion flag, several timestamps, and the operation and queue
 * item it came from.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ava_published_record", Schema = "fenix")]
    public class AvaPublishedRecord
    {
        /// <summary>
        /// The database generates Id on insert, so new instances leave it at 0.
        /// </summary>
        [Key, Column("id")]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("id_model")]
        public Guid? ModelId { get; set; }

        [Column("id_record")]
        public Guid? RecordId { get; set; }

        [Column("id_external", TypeName = "varchar(100)")]
        public string? ExternalId { get; set; }

        [Column("name", TypeName = "varchar(100)")]
        public string? Jmeno { get; set; }

        /// <summary>
        /// Non-nullable char, so an instance never assigned here holds '\0'.
        /// </summary>
        [Column("deleted")]
        public char Vymazan { get; set; }

        [Column("date_of_foundation")]
        public DateTime? DatumCasZalozeni { get; set; }

        [Column("date_of_termination")]
        public DateTime? DatumCasUkonceni { get; set; }

        /// <summary>
        /// Required and non-nullable, so it must be set before saving. Left unset, it stays
        /// DateTime.MinValue.
        /// </summary>
        [Column("date_of_ava_upsert")]
        [Required]
        public DateTime DatumCasAVAVytvoreniOprava { get; set; }

        [Column("date_of_fenix_update")]
        public DateTime? DatumCasFenixOprava { get; set; }

        [Column("id_operation")]
        public Guid? OperationId { get; set; }

        [Column("id_queue_item")]
        public Guid? QueueItemId { get; set; }

        [Column("table_name_fenix")]
        public string? TableNameFenix { get; set; }

        [Column("id_record_fenix")]
        public int? RecordIdFenix { get; set; }
    }
}
