namespace ALTEVO.Core.Multitenancy.Exceptions
{
    /// <summary>
    /// Thrown when the tenant of the current context is missing or not valid.
    /// </summary>
    public class InvalidTenantException : Exception
    {
        public InvalidTenantException(string message) : base(message)
        {
        }
    }
}
