namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě nenalezení dokumetu v DMS Fenixu
    /// </summary>
    public class DocumentNotFoundException: Exception
    {
        #region Constructors
        /// <summary>
        /// Raised when a document is missing in the Fenix document store.
        /// </summary>
        public DocumentNotFoundException() { }
        public DocumentNotFoundException(string message) : base(message) { }
        public DocumentNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
