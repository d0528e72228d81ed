/*
 * Names the code lists that lookups are made against across the integrator.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Enums
{
    [Flags]
    public enum LookupTypeEnum
    {
        /// <summary>
        /// No explicit values are given, so members count up from 0 in declared order:
        /// DataBufferState is 0, ConnectedApplicationType is 3 and DataBufferDataFormat is 11.
        /// Reordering the members changes these numbers.
        /// </summary>
        DataBufferState,
        DataBufferType,
        ConnectedApplicationState,
        ConnectedApplicationType,
        ConnectedAuthenticationType,
        ConnectedServiceType,
        IntegrationHistorySource,
        IntegrationHistoryDirection,
        IntegrationResult,
        IntegrationType,
        DataBufferSource,
        DataBufferDataFormat,
    }
}
