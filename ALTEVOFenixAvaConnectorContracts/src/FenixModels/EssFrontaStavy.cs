/*
 * Four upper-case state strings. Ordinary string equality compares them case-sensitively, so
 * "pending" would not match.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    public static class EssFrontaStavy
    {
        public const string StavZpracovaniPending = "PENDING";
        public const string StavZpracovaniProcessing = "PROCESSING";
        public const string StavZpracovaniProcessed = "PROCESSED";
        public const string StavZpracovaniError = "ERROR";
    }
}
