/*
 * Abstract base for relationship data read models; the federation, supplier and solution-partner
 * subtypes are listed as known types. The Type string is serialized under the JSON name "$type".
 * PolymorphismModelJsonConverter handles the JSON and receives the suffix list {"Model"} as its
 * constructor argument. Because the class is abstract, a payload can only become one of the
 * concrete subtypes.
 */
using System.ComponentModel;
using System.Runtime.Serialization;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Serialization;
using Newtonsoft.Json;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	[Description("Organization relationship data")]
	[KnownType(typeof(OrganizationRelationshipFederationDataModel))]
	[KnownType(typeof(OrganizationRelationshipSupplierDataModel))]
	[KnownType(typeof(OrganizationRelationshipSolutionPartnerDataModel))]
	[JsonConverter(typeof(PolymorphismModelJsonConverter<OrganizationRelationshipDataModel>), new object[] { new string[] { "Model" } })]
	public abstract class OrganizationRelationshipDataModel : EntityModel<string>
	{
		[JsonProperty("$type")]
		public string? Type { get; set; }
	}
}
