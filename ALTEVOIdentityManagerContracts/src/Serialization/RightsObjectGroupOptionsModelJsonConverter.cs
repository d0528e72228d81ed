/*
 * Polymorphic converter setup for group options read models. It passes the string array holding
 * "Model" and the same single navigation entry as the create converter, mapped here to the read
 * type.
 */
using ALTEVO.Core.Serialization;
using System.Collections.Generic;

namespace ALTEVO.IdentityManager.Contracts.Serialization;

public class RightsObjectGroupOptionsModelJsonConverter : PolymorphismModelJsonConverter<RightsObjectGroupOptionsModel>
{
    public RightsObjectGroupOptionsModelJsonConverter() :
        base(nameof(RightsObjectGroupOptionsModel.OptionsType),
            new[] { "Model" },
            new[]
            {
                new KeyValuePair<string, System.Type>("RightObjectGroupNavigationOptions", typeof(RightsObjectGroupNavigationOptionsModel))
            }
        )
    {
    }
}
