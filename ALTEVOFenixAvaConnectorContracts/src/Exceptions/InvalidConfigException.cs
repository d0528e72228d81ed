namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě chyby v konfiguraci
    /// </summary>
    public class InvalidConfigException : Exception
    {
        #region Constructors
        /// <summary>
        /// Raised for invalid or incomplete configuration values.
        /// </summary>
        public InvalidConfigException() { }
        public InvalidConfigException(string message) : base(message) { }
        public InvalidConfigException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
