namespace SYTANIA.NEO.CL.Morpheus.Integration.Interfaces
{
    /// <summary>
    /// The host's job facade: IntegrationBackgroundService calls its public method named by the
    /// queued job's Type, with the job's Data, its Source and a cancellation token, and takes the
    /// IntegrationExecutionResult it returns.
    /// </summary>
    public interface IBaseIntegrationProcessFacade
    {
    }
}
