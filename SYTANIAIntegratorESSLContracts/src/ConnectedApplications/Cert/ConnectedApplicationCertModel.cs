/*
 * Upload payload for a connected application's certificate: the file arrives as an ASP.NET Core
 * form file, with a file name and password alongside.
 */
using Microsoft.AspNetCore.Http;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.Cert
{
    public class ConnectedApplicationCertModel
    {
        public string FileName { get; set; }
        public string Password { get; set; }
        public IFormFile Cert { get; set; }
    }
}
