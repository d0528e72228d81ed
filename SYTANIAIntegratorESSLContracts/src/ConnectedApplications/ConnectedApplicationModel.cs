using ALTEVO.Core.Domain.Contracts;
using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.Authentications;
using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices;
using System;
using System.Collections.Generic;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications
{
    /// <summary>
    /// Connected system together with its services and authentication settings.
    /// </summary>
    public class ConnectedApplicationModel : BaseEntityOrganizationEntityModel<string>
    {
        /// <summary>
        /// API spolupracujícího systému
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Code celého spolupracujícího systému
        /// </summary>
        public string Code { get; set; }
        /// <summary>
        /// Zdroj žádosti
        /// </summary>
        public string Source { get; set; }

        /// <summary>
        /// Misto pripojeni
        /// </summary>
        public string Type { get; set; }

        /// <summary>
        /// Stav napojeni
        /// </summary>
        public string State { get; set; }
        /// <summary>
        /// Null is possible when the services have not been supplied.
        /// </summary>
        public IList<ConnectedServiceModel> Services { get; set; }
        public ConnectedAuthenticationModel Authentication { get; set; }
        public string FileName { get; set; }
    }
}
