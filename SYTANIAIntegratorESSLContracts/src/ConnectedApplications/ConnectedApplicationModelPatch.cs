using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.Authentications;
using SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications
{
    /// <summary>
    /// Patch request. No member is required, so a null member can mean the field was not sent.
    /// </summary>
    public class ConnectedApplicationModelPatch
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
        /// A null list and an empty list are different values here, and consumers must treat them
        /// apart.
        /// </summary>
        public IList<ConnectedServiceModelPatch> Services { get; set; }
        public ConnectedAuthenticationModelPatch Authentication { get; set; }
    }
}
