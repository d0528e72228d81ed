using ALTEVO.Core.Domain.Contracts;
using SYTANIA.IntegratorESSL.Contracts.ErmsData;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications
{
    /// <summary>
    /// Flattened view of an application together with its authentication settings.
    /// </summary>
    public class ConnectedApplicationModelSummary : BaseEntityOrganizationEntityModel<string>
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
        /// Misto pripojeni lookup to codelist 803
        /// </summary>
        public string TypeCode { get; set; }
        public string TypeName { get; set; }
        /// <summary>
        /// The order value of the lookup entry, used when sorting.
        /// </summary>
        public long TypeOrder { get; set; }

        /// <summary>
        /// Stav napojeni lookup to codelist 804
        /// </summary>
        public string StateCode { get; set; }
        public string StateName { get; set; }
        public long StateOrder { get; set; }
 
        /// <summary>
        /// Nullable order because an application may have no authentication type.
        /// </summary>
        public string AuthenticationTypeCode { get; set; }
        public string AuthenticationTypeName { get; set; }
        public long? AuthenticationTypeOrder { get; set; }

        /// <summary>
        /// pro http autentizaci
        /// </summary>
        public string AuthenticationUrl { get; set; }

        /// <summary>
        /// pro http autentizaci
        /// </summary>
        public string AuthenticationUsername { get; set; }

        /// <summary>
        /// pro http autentizaci
        /// </summary>
        public string AuthenticationPassword { get; set; }

        /// <summary>
        /// Certificate, client id and file name depend on the authentication type. They are empty
        /// for other types.
        /// </summary>
        public string AuthenticationCertificate { get; set; }
        public string AuthenticationClientId { get; set; }
        public string FileName { get; set; }
    }
}
