/*
 * One metadata entry pairing a Required code with a value of any type, which may be null.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DynamicMetadataValueModel
    {
        [Required]
        public string? Code
        {
            get;
            set;
        }

        public object? Value
        {
            get;
            set;
        }
    }
}
