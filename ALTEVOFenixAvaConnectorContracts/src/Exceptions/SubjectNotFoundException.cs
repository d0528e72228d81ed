namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě nenalezení subjektu v DMS Fenixu
    /// </summary>
    public class SubjectNotFoundException : Exception
    {
        #region Constructors
        /// <summary>
        /// Raised when a subject is missing in the Fenix document store.
        /// </summary>
        public SubjectNotFoundException() { }
        public SubjectNotFoundException(string message) : base(message) { }
        public SubjectNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
