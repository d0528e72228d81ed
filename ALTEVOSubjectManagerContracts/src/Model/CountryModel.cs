/*
 * Country read shape: every creation member plus the Id.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CountryModel : CountryModelCreate
	{
		public string? Id { get; set; }
	}
}
