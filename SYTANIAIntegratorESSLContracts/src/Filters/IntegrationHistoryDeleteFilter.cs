/*
 * Cut-off time for deleting history records; if left unset, it defaults to DateTime.MaxValue.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class IntegrationHistoryDeleteFilter
    {
        public DateTime DeleteRecordToUtc { get; set; } = DateTime.MaxValue;
    }
}
