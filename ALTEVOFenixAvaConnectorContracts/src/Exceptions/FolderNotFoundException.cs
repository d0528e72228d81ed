namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě nenalezení složky v DMS Fenixu
    /// </summary>
    public class FolderNotFoundException : Exception
    {
        #region Constructors
        /// <summary>
        /// Raised when a folder is missing in the Fenix document store.
        /// </summary>
        public FolderNotFoundException() { }
        public FolderNotFoundException(string message) : base(message) { }
        public FolderNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
