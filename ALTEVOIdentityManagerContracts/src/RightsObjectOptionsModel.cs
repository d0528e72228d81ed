/*
 * Abstract base of every rights object options read model. Newtonsoft.Json cannot instantiate an
 * abstract type, so the attached converter handles it, while the KnownType list names the seven
 * concrete subtypes for data contract serialization.
 */
using ALTEVO.IdentityManager.Contracts.Serialization;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace ALTEVO.IdentityManager.Contracts
{
    [JsonConverter(typeof(RightsObjectOptionsModelJsonConverter))]
    [KnownType(typeof(RightsObjectApiEndpointOptionsModel))]
    [KnownType(typeof(RightsObjectConnectorOptionsModel))]
    [KnownType(typeof(RightsObjectDataTemplateOptionsModel))]
    [KnownType(typeof(RightsObjectEntityOptionsModel))]
    [KnownType(typeof(RightsObjectNavigationOptionsModel))]
    [KnownType(typeof(RightsObjectUIElementOptionsModel))]
    [KnownType(typeof(RightsObjectWidgetOptionsModel))]
    public abstract class RightsObjectOptionsModel
    {
        [Required]
        public string Id { get; set; }

        [Required]
        public string OptionsType { get; set; }

        /// <summary>
        /// Protected, so only subclasses construct it.
        /// </summary>
        protected RightsObjectOptionsModel() { }
    }
}
