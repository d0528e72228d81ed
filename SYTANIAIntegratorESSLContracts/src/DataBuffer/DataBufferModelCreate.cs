/*
 * Input for creating a data buffer; data annotations mark the source, type and state codes as
 * required, and every other field is optional.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.DataBuffer
{
    using System.ComponentModel.DataAnnotations;

    public class DataBufferModelCreate
    {

        [Required]
        public string SourceCode { get; set; }

        [Required]
        public string TypeCode { get; set; }

        [Required]
        public string StateCode { get; set; }
        public string EntityId { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string Content { get; set; }
        public string DataFormatCode { get; set; }
        public string RootEntityName { get; set; }
        /// <summary>
        /// Nullable, so a caller may omit the root entity count.
        /// </summary>
        public int? RootEntityCount { get; set; }
    }
}
