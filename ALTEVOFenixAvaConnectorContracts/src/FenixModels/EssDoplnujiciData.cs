/*
 * Maps the fenix.ess_doplnujici_data table. Each row pairs a required tag and a one-character type
 * with optional source-attribute, target-attribute and link-table names.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels;

[Table("ess_doplnujici_data", Schema = "fenix")]
public class EssDoplnujiciData
{
    [Key]
    [Column("id")]
    public int Id { get; set; }
    
    [Column("ess_tag", TypeName = "nvarchar(255)")]
    [Required]
    public string EssTag { get; set; }
    
    /// <summary>
    /// A non-nullable char stored as char(1), so an instance that is never set holds '\0'.
    /// </summary>
    [Column("typ", TypeName = "char(1)")]
    [Required]
    public char Typ { get; set; }

    [Column("zdrojovy_atribut", TypeName = "nvarchar(255)")]
    public string? ZdrojovyAtribut { get; set; }
    
    [Column("cilovy_atribut", TypeName = "nvarchar(255)")]
    public string? CilovyAtribut { get; set; }
    
    [Column("vazebni_tabulka", TypeName = "nvarchar(255)")]
    public string? VazebniTabulka { get; set; }
}
