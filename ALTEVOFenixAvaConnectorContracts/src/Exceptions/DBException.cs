namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Obecná vyjímka/chyba při komunikaci s Fenix Altused DB
    /// </summary>
    public class DBException : Exception
    {
        #region Constructors
        /// <summary>
        /// General error raised when communicating with the Fenix database.
        /// </summary>
        public DBException() { }
        public DBException(string message) : base(message) { }
        public DBException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
