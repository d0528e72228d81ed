using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.Authentications
{
    /// <summary>
    /// How the integrator signs in to a connected application. Type is one of the
    /// ConnectedAuthenticationTypeLookup codes and decides which other fields are used.
    /// </summary>
    public class ConnectedAuthenticationModel
    {
        public string Type { get; set; }
        public string Url { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Certificate { get; set; }
        public string ClientId { get; set; }
        public string FileName { get; set; }
    }

    /// <summary>
    /// Create shape of the authentication. Type is mandatory.
    /// </summary>
    public class ConnectedAuthenticationModelCreate
    {
        [Required]
        public string Type { get; set; }
        public string Url { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Certificate { get; set; }
        public string ClientId { get; set; }
        public string FileName { get; set; }
    }

    /// <summary>
    /// Patch shape of the authentication. Every member is optional.
    /// </summary>
    public class ConnectedAuthenticationModelPatch
    {
        public string Type { get; set; }
        public string Url { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Certificate { get; set; }
        public string ClientId { get; set; }
        public string FileName { get; set; }
    }
}
