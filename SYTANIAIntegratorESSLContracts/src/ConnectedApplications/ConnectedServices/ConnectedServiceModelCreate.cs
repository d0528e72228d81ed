using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices
{
    /// <summary>
    /// Create shape of a service endpoint. Name, Url and Type are mandatory.
    /// </summary>
    public class ConnectedServiceModelCreate
    {
        [Required]
        public string Name { get; set; }
        [Required]
        public string Url { get; set; }
        [Required]
        public string Type { get; set; }
    }
}
