/*
 * Records when an account last used an application, through a string-keyed entity model.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Domain.Contracts;
    using System;

    public class ApplicationRecentModel : EntityModel<string>
    {
        public string AccountId { get; set; }
        public string ApplicationCode { get; set; }
        public DateTime LastUsage { get; set; }
    }
}
