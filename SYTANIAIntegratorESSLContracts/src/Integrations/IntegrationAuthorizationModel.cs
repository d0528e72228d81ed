/*
 * User details sent with integration requests. Only Email is marked required; the id, user name
 * and personal names may be left empty.
 */
using System.ComponentModel.DataAnnotations;
using System.ServiceModel;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations
{
    public class IntegrationAuthorizationModel
    {
        public string UserId { get; set; }
        public string UserName { get; set; }

        [Required]
        public string Email { get; set; }
        public string LastName { get; set; }
        public string FirstName { get; set; }
    }
}
