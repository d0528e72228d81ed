/*
 * One message attached to a history record; ResolvedOn is init-only, so it is fixed once the
 * object is built.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.IntegrationHistory
{
    public class IntegrationHistoryMessageModel
    {
        public DateTime ResolvedOn { get; init; }
        public string EntityType { get; set; }
        public string Message { get; set; }
    }
}
