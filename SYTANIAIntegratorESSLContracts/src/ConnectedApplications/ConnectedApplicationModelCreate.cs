using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.Authentications;
using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications
{
    /// <summary>
    /// Create request. Name, Code and Type are mandatory. Source and State may be omitted.
    /// </summary>
    public class ConnectedApplicationModelCreate
    {
        /// <summary>
        /// API spolupracujícího systému
        /// </summary>
        [Required]
        public string Name { get; set; }

        /// <summary>
        /// Code celého spolupracujícího systému
        /// </summary>
        [Required]
        public string Code { get; set; }
        /// <summary>
        /// Zdroj žádosti
        /// </summary>
        public string Source { get; set; }

        /// <summary>
        /// Misto pripojeni
        /// </summary>
        [Required]
        public string Type { get; set; }

        /// <summary>
        /// Stav napojeni
        /// </summary>
        public string State { get; set; }
        /// <summary>
        /// Nested models carry their own validation attributes.
        /// </summary>
        public IList<ConnectedServiceModelCreate> Services { get; set; }
        public ConnectedAuthenticationModelCreate Authentication { get; set; }
    }
}
