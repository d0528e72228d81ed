/*
 * Query filter for data buffers. Creation time, expiry time and root entity count each come as a
 * pair of nullable From and To bounds, so either end can be left open. State, type, source and
 * data format codes each arrive as a single string.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class DataBufferFilter
    {
        public DateTime? CreatedOnFrom { get; set; }
        public DateTime? CreatedOnTo { get; set; }
        public string CreatedBy { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public DateTime? ExpireOnFrom { get; set; }
        public DateTime? ExpireOnTo { get; set; }
        public string StateCodes { get; set; }
        public string TypeCodes { get; set; }
        public string Code { get; set; }
        public string EntityId { get; set; }
        public string SourceCodes { get; set; }
        public string DataFormatCodes { get; set; }
        public string RootEntityName { get; set; }
        public int? RootEntityCountFrom { get; set; }
        public int? RootEntityCountTo { get; set; }
    }
}
