/*
 * Configures the polymorphic converter attached to RightsObjectOptionsModelCreate. It passes the
 * discriminator property name, two strings and a key-to-type table.
 */
using ALTEVO.Core.Serialization;
using System.Collections.Generic;

namespace ALTEVO.IdentityManager.Contracts.Serialization;

public class RightsObjectOptionsModelCreateJsonConverter : PolymorphismModelJsonConverter<RightsObjectOptionsModelCreate>
{
    /// <summary>
    /// The table holds seven entries, one per KnownType on RightsObjectOptionsModelCreate, so
    /// adding an options type means keeping both lists in step. Keys start with RightObject while
    /// type names start with RightsObject, so a key cannot be built by trimming a type name.
    /// </summary>
    public RightsObjectOptionsModelCreateJsonConverter() :
        base(nameof(RightsObjectOptionsModelCreate.OptionsType),
            new[] { "Create", "ModelCreate" },
            new[]
            {
                new KeyValuePair<string, System.Type>("RightObjectConnectorOptions", typeof(RightsObjectConnectorOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectNavigationOptions", typeof(RightsObjectNavigationOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectApiEndpointOptions", typeof(RightsObjectApiEndpointOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectDataTemplateOptions", typeof(RightsObjectDataTemplateOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectWidgetOptions", typeof(RightsObjectWidgetOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectEntityOptions", typeof(RightsObjectEntityOptionsModelCreate)),
                new KeyValuePair<string, System.Type>("RightObjectUIElementOptions", typeof(RightsObjectUIElementOptionsModelCreate))
            }
        )
    {
    }
}
