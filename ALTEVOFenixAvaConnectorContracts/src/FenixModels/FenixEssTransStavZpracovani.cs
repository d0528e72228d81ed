/*
 * Holds four state strings, AvaRecordOperationType with implicit values 0 to 3, and a second
 * DataAccessLevel type distinct from the AvaModels one.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    public static class EssTransStavZpracovani
    {
        public const string CREATED = "CREATED";
        public const string PROCESSED = "PROCESSED";
        public const string PROCESSING = "PROCESSING";
        public const string ROLLBACK = "ROLLBACK";
    }
    public enum AvaRecordOperationType
    {
        C,
        U,
        D,
        N
    }

    public enum DataAccessLevel
    {
        Auto,
        Private,
        Public
    }
}
