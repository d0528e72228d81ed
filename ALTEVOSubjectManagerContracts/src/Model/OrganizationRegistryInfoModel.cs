/*
 * Results of national and European VAT registry checks. Each bool is paired with the nullable time
 * of its check, and the bools read false when unset.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationRegistryInfoModel
    {
		public DateTime? NationalRegistryCheckOn { get; set; }
		public bool NationalRegistryResult { get; set; }
		public DateTime? EuropeanVatRegistryCheckOn { get; set; }
		public bool EuropeanVatRegistryResult { get; set; }
	}
}
