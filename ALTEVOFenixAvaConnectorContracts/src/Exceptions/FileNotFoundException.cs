/*
 * Exception for a file that cannot be found; it derives directly from Exception, so a catch for
 * System.IO.FileNotFoundException does not catch it.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě nenalezení souboru
    /// </summary>
    public class FileNotFoundException : Exception
    {
        #region Constructors
        public FileNotFoundException() { }
        public FileNotFoundException(string message) : base(message) { }
        public FileNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
