/*
 * Exception raised when the mandant code is missing; like the other connector exceptions it
 * derives straight from Exception and adds no data beyond message and inner exception.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě neexistence kódu mandanta(VIP)
    /// </summary>
    public class MissingMandantCodeException : Exception
    {
        #region Constructors
        public MissingMandantCodeException() { }
        public MissingMandantCodeException(string message) : base(message) { }
        public MissingMandantCodeException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
