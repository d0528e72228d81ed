/*
 * Sets up a JSON converter for RightsObjectOptionsModel by deriving from
 * PolymorphismModelJsonConverter and passing all configuration through its constructor: the name
 * "OptionsType", a one-entry list holding "Model", and pairs mapping option type names to concrete
 * model classes.
 */
using ALTEVO.Core.Serialization;

namespace ALTEVO.IdentityManager.Contracts.Serialization
{
    public class RightsObjectOptionsModelJsonConverter
        : PolymorphismModelJsonConverter<RightsObjectOptionsModel>
    {
        /// <summary>
        /// Keys come from nameof, so each is the member's name text, for example
        /// "RightObjectWidgetOptions" rather than its value 5, and renaming an enum member changes
        /// the key. The seven pairs cover every RightsObjectOptionsTypeName member; a new member
        /// added there without a pair here has no mapped type.
        /// </summary>
        public RightsObjectOptionsModelJsonConverter()
            : base("OptionsType",
                  ["Model"],
                  [
                  new KeyValuePair<string, Type>(nameof(
                    RightsObjectOptionsTypeName.RightObjectConnectorOptions),
                      typeof(RightsObjectConnectorOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                    RightsObjectOptionsTypeName.RightObjectNavigationOptions),
                      typeof(RightsObjectNavigationOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                    RightsObjectOptionsTypeName.RightObjectApiEndpointOptions),
                      typeof(RightsObjectApiEndpointOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                   RightsObjectOptionsTypeName.RightObjectDataTemplateOptions),
                      typeof(RightsObjectDataTemplateOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                    RightsObjectOptionsTypeName.RightObjectWidgetOptions),
                      typeof(RightsObjectWidgetOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                    RightsObjectOptionsTypeName.RightObjectEntityOptions),
                      typeof(RightsObjectEntityOptionsModel)),
                  new KeyValuePair<string, Type>(nameof(
                   RightsObjectOptionsTypeName.RightObjectUIElementOptions),
                      typeof(RightsObjectUIElementOptionsModel))
                  ])
        {
        }
    }
}
