/*
 * Configures the polymorphic converter for group options create payloads.
 */
using ALTEVO.Core.Serialization;
using System.Collections.Generic;

namespace ALTEVO.IdentityManager.Contracts.Serialization
{
    public class RightsObjectGroupOptionsModelCreateJsonConverter : PolymorphismModelJsonConverter<RightsObjectGroupOptionsModelCreate>
    {
        /// <summary>
        /// The discriminator name comes from nameof, so renaming OptionsType keeps this in step.
        /// The table registers only the navigation group options type, under the key
        /// RightObjectGroupNavigationOptions.
        /// </summary>
        public RightsObjectGroupOptionsModelCreateJsonConverter() :
            base(nameof(RightsObjectGroupOptionsModelCreate.OptionsType),
                new string[] { "Create", "ModelCreate" },
                new[]
                {
                    new KeyValuePair<string, System.Type>("RightObjectGroupNavigationOptions", typeof(RightsObjectGroupNavigationOptionsModelCreate))
                }
            )
        {
        }
    }
}
