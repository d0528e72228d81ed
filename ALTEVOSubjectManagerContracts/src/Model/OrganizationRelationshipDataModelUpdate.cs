/*
 * Abstract base for relationship data update inputs, with federation, supplier and
 * solution-partner update subtypes listed as known types. The Type string is serialized as
 * "$type". PolymorphismModelJsonConverter receives the suffixes "Update" and "ModelUpdate", and
 * each listed subtype name ends with them.
 */
using System.ComponentModel;
using System.Runtime.Serialization;
using ALTEVO.Core.Serialization;
using Newtonsoft.Json;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	[Description("Organization relationship data")]
	[KnownType(typeof(OrganizationRelationshipFederationDataModelUpdate))]
	[KnownType(typeof(OrganizationRelationshipSupplierDataModelUpdate))]
	[KnownType(typeof(OrganizationRelationshipSolutionPartnerDataModelUpdate))]
	[JsonConverter(typeof(PolymorphismModelJsonConverter<OrganizationRelationshipDataModelUpdate>), new object[] { new string[] { "Update", "ModelUpdate" } })]
	public abstract class OrganizationRelationshipDataModelUpdate
	{
		[JsonProperty("$type")]
		public string? Type { get; set; }
	}
}
