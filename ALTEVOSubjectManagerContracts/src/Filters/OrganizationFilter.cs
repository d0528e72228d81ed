/*
 * Organization search criteria by identification country and number and by name, with the paging
 * members inherited from PagingFilter.
 */
using ALTEVO.Core.Paging.Contracts.Filters;

namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationFilter : PagingFilter
	{
		public string? OrganizationIdentificationCountry { get; set; }
		public string? OrganizationIdentificationNumber { get; set; }
		public string? Name { get; set; }
	}
}
