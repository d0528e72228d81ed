/*
 * Detail model of one integration run, scoped to an organization through its base. It holds the
 * start, finish, receive and publish times, a Duration as a TimeSpan, and the type, direction,
 * source and result as text. It also holds the run's messages.
 */
using SYTANIA.IntegratorESSL.Contracts.Enums;
using SYTANIA.IntegratorESSL.Contracts.Enums.Native;
using SYTANIA.IntegratorESSL.Contracts.IntegratorEnums;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using System;
using System.Collections.Generic;

namespace SYTANIA.IntegratorESSL.Contracts.IntegrationHistory
{
    public class IntegrationHistoryModel : DomainEntityOrganizationModel<string>
    {
        /// <summary>
        /// Init-only, so the event name and trace id cannot change after construction.
        /// </summary>
        public string EventName { get; init; }
        public string TraceId { get; init; }
        public DateTime StartedOn { get; set; }
        public DateTime FinishedOn { get; set; }
        /// <summary>
        /// A TimeSpan here, while the obsolete create model holds the duration as an int.
        /// </summary>
        public TimeSpan Duration { get; set; }
        public DateTime ReceivedOn { get; set; }
        public DateTime PublishedOn { get; set; }
        public string Type { get; set; }
        public string Direction { get; set; }
        public int EntityCount { get; set; }
        public string Source { get; set; }
        public string Result { get; set; }
        public IEnumerable<IntegrationHistoryMessageModel> IntegrationHistoryMessages { get; set; }
    }
}
