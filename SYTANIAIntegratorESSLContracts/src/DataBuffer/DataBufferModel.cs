/*
 * Stored data buffer entity, scoped to an organization through its DomainEntityOrganization base
 * with a string key. State, type, source and data format are kept as bare codes, with no resolved
 * names or sort orders.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.DataBuffer
{
    public class DataBufferModel : DomainEntityOrganization<string>
    {
        public string Name { get; set; }
        public string Description { get; set; }
        public string Content { get; set; }
        /// <summary>
        /// Nullable, so a buffer may carry no expiry time.
        /// </summary>
        public DateTime? ExpireOn { get; set; }
        public string StateCode { get; set; }
        public string TypeCode { get; set; }
        public string Code { get; set; }
        public string EntityId { get; set; }
        public string SourceCode { get; set; }
        public string DataFormatCode { get; set; }
        public string RootEntityName { get; set; }
        /// <summary>
        /// Non-nullable here, while the create model lets the count be left out.
        /// </summary>
        public int RootEntityCount { get; set; }
    }
}
