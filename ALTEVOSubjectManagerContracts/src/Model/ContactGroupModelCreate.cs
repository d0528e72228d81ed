/*
 * Creation shape of a contact group: the update members plus Code and ApplicationCode.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactGroupModelCreate : ContactGroupModelUpdate
    {
		public string? Code { get; set; }
		public string? ApplicationCode { get; set; }
	}
}
