/*
 * Abstract base for relationship data creation inputs, with federation, supplier and
 * solution-partner creation subtypes listed as known types. The Type string is serialized as
 * "$type". PolymorphismModelJsonConverter receives the suffixes "Create" and "ModelCreate", and
 * each listed subtype name ends with them.
 */
using System.ComponentModel;
using System.Runtime.Serialization;
using ALTEVO.Core.Serialization;
using Newtonsoft.Json;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	[Description("Organization relationship data")]
	[KnownType(typeof(OrganizationRelationshipFederationDataModelCreate))]
	[KnownType(typeof(OrganizationRelationshipSupplierDataModelCreate))]
	[KnownType(typeof(OrganizationRelationshipSolutionPartnerDataModelCreate))]
	[JsonConverter(typeof(PolymorphismModelJsonConverter<OrganizationRelationshipDataModelCreate>), new object[] { new string[] { "Create", "ModelCreate" } })]
	public abstract class OrganizationRelationshipDataModelCreate
	{
		[JsonProperty("$type")]
		public string? Type { get; set; }
	}
}
