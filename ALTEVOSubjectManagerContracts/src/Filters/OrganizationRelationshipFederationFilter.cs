/*
 * Criteria for federation relationships by target role code, application code and modification
 * time.
 */
namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationRelationshipFederationFilter
	{
		public string? TargetRoleCode { get; set; }

		public string? ApplicationCode { get; set; }

		/// <summary>
		/// Passing false to Obsolete makes use a warning rather than an error, and the initializer
		/// still gives new instances true.
		/// </summary>
		[Obsolete("This property will be remove. Please don't use it.", false)]
		public bool? SourceRoleValidationEnabled { get; set; } = true;

		public DateTime? ModifiedFrom { get; set; }
	}
}
