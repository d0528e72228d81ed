/*
 * Read model for listing data buffers. Each coded field (state, type, source and data format)
 * comes as a triple of code, display name and int sort order. A list can therefore show readable
 * names and sort by code list order.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.DataBuffer
{
    public class DataBufferModelSummary : DomainEntityOrganizationModel<string>
    {
        public string Name { get; set; }
        public string Description { get; set; }
        /// <summary>
        /// Each row carries the full buffer content, as the entity model does.
        /// </summary>
        public string Content { get; set; }
        /// <summary>
        /// Nullable, as in the entity model.
        /// </summary>
        public DateTime? ExpireOn { get; set; }
        public string StateCode { get; set; }
        public string StateName { get; set; }
        public int StateOrder { get; set; }
        public string TypeCode { get; set; }
        public string TypeName { get; set; }
        public int TypeOrder { get; set; }
        public string Code { get; set; }
        public string EntityId { get; set; }
        public string SourceCode { get; set; }
        public string SourceName { get; set; }
        public int SourceOrder { get; set; }
        public string DataFormatCode { get; set; }
        public string DataFormatName { get; set; }
        public int DataFormatOrder { get; set; }
        public string RootEntityName { get; set; }
        public int RootEntityCount { get; set; }
    }
}
