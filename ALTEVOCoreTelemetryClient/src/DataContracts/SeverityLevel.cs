namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    // Defines the level of severity for the event.
    public enum SeverityLevel
    {
        // Verbose severity level.
        Verbose,

        // Information severity level.
        Information,

        // Warning severity level.
        Warning,

        // Error severity level.
        Error,

        // Critical severity level.
        Critical,
    }
}
