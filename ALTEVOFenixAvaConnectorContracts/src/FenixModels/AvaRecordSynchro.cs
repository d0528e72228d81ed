/*
 * Maps one row of the ava_record_synchro table. The row logs a typed operation on a record,
 * identified by model, record, source and operation GUIDs, plus a table name, an integer record id
 * and a timestamp on each side.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ava_record_synchro", Schema = "fenix")]
    public class AvaRecordSynchro
    {
        [Key, Column("id")]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// These four GUIDs are non-nullable, so an unset one is Guid.Empty rather than null.
        /// </summary>
        [Column("id_model")]
        public Guid ModelId { get; set; }

        [Column("id_record")]
        public Guid RecordId { get; set; }

        [Column("id_source")]
        public Guid SourceId { get; set; }

        [Column("id_operation")]
        public Guid OperationId { get; set; }

        [Column("operation_type")]
        public AvaRecordOperationType OperationType { get; set; }

        [Column("time_stamp_ava")]
        public DateTime? TimeStampAva { get; set; }

        [Column("table_name_fenix")]
        public string? TableNameFenix { get; set; }

        [Column("id_record_fenix")]
        public int? RecordIdFenix { get; set; }

        [Column("time_stamp_fenix")]
        public DateTime? TimeStampFenix { get; set; }
    }
}
