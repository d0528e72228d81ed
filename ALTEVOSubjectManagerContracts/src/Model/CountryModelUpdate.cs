/*
 * Country update input; it inherits every creation member and rule unchanged.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CountryModelUpdate : CountryModelCreate
	{
	}
}
