/*
 * Shared attribute shape: a Required Code and a dynamic ExpandoObject Value whose members are
 * free-form.
 */
using System.ComponentModel.DataAnnotations;
using System.Dynamic;


namespace ALTEVO.ContentManager.Contracts
{
    public class FileSystemAttributeModelBase
    {
        [Required]
        public string Code { get; set; }
        public ExpandoObject Value { get; set; }
    }
}
