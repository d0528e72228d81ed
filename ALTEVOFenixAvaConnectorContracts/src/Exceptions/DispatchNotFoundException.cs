namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě nenalezení záznamu o odeslání v DMS Fenixu
    /// </summary>
    public class DispatchNotFoundException : Exception
    {
        #region Constructors
        /// <summary>
        /// Raised when no dispatch record is found in the Fenix document store.
        /// </summary>
        public DispatchNotFoundException() { }
        public DispatchNotFoundException(string message) : base(message) { }
        public DispatchNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
