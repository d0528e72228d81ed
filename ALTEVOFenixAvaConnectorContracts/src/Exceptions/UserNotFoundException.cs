namespace ALTEVO.FenixAvaConnector.Contracts.Exceptions
{
    /// <summary>
    /// Vyjímka vyvolávaná v případě, že se nenalezl uživatel
    /// </summary>
    public class UserNotFoundException : Exception
    {
        #region Constructors
        /// <summary>
        /// Raised when a user lookup returns no user.
        /// </summary>
        public UserNotFoundException() { }
        public UserNotFoundException(string message) : base(message) { }
        public UserNotFoundException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
