/*
 * Organization read shape: all update members plus Id, Code and registry check info, which the
 * update shape lacks.
 */
using ALTEVO.SubjectManager.Contracts.Model;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationModel : OrganizationModelUpdate
	{
		public string? Id { get; set; }
		public string? Code { get; set; }

		public OrganizationRegistryInfoModel? OrganizationRegistryInfo { get; set; }
	}
}
