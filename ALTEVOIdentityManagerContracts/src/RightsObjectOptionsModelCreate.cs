/*
 * Abstract base of the create payloads for rights object options. Its attached converter maps JSON
 * to one of the concrete create types, and the KnownType list names the same seven types for data
 * contract serialization.
 */
using ALTEVO.IdentityManager.Contracts.Serialization;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace ALTEVO.IdentityManager.Contracts
{
    [JsonConverter(typeof(RightsObjectOptionsModelCreateJsonConverter))]
    [KnownType(typeof(RightsObjectApiEndpointOptionsModelCreate))]
    [KnownType(typeof(RightsObjectConnectorOptionsModelCreate))]
    [KnownType(typeof(RightsObjectDataTemplateOptionsModelCreate))]
    [KnownType(typeof(RightsObjectEntityOptionsModelCreate))]
    [KnownType(typeof(RightsObjectNavigationOptionsModelCreate))]
    [KnownType(typeof(RightsObjectUIElementOptionsModelCreate))]
    [KnownType(typeof(RightsObjectWidgetOptionsModelCreate))]
    public abstract class RightsObjectOptionsModelCreate
    {
        /// <summary>
        /// Unlike the read model there is no Id; this discriminator is the only required member.
        /// </summary>
        [Required]
        public string OptionsType { get; set; }

        protected RightsObjectOptionsModelCreate() { }
    }
}
