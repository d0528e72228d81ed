/*
 * Validates an update by yielding one error, tied to the Name member, when Name is null or empty;
 * whitespace-only names pass. Validate is virtual, so subclasses can add checks.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationModelUpdate : IValidatableObject
    {
        public string Name { get; set; }

        public virtual IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {

            if (string.IsNullOrEmpty(Name))
            {
                yield return new ValidationResult("Name must be defined.", new[] { "Name" });
            }
        }
    }
}
