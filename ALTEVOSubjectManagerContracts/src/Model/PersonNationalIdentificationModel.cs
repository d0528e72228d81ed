/*
 * National identification number paired with its country code; both are Required under
 * DataAnnotations validation.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class PersonNationalIdentificationModel
    {
        [Required]
        public string NationalIdentificationNumber { get; set; } = null!;

        [Required]
        public string CountryCode { get; set; } = null!;
    }
}
