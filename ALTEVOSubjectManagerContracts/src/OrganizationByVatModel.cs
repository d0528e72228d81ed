/*
 * Organization name and address as two required strings. One constructor fills both, and the
 * parameterless one leaves them null until they are set.
 */
using ALTEVO.SubjectManager.Contracts.Model;
using System.ComponentModel.DataAnnotations;


namespace ALTEVO.SubjectManager.Contracts
{
	public class OrganizationByVatModel
	{
		public OrganizationByVatModel(string organizationName, string address)
		{
			Name = organizationName;
			Address = address;
		}

		public OrganizationByVatModel()
		{
		}

		[Required]
		public string Name { get; set; } = null!;

		[Required]
		public string Address { get; set; } = null!;
	}
}
