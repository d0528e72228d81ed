/*
 * Exception for an invalid license, offering the standard three constructors: none, a message, or
 * a message with an inner exception that keeps the cause.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě neplatné licence
    /// </summary>
    public class LicenseException : Exception
    {
        #region Constructors
        public LicenseException() { }
        public LicenseException(string message) : base(message) { }
        public LicenseException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
