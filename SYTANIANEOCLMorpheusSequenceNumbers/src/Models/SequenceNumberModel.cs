/*
 * The outward view of a counter, with Agenda standing for the entity's AgendaId.
 */
namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;

public class SequenceNumberModel
{
    public string Name { get; set; }
    
    public string ApplicationCode { get; set; }
    
    public string Agenda { get; set; }
    
    public string SubAgenda { get; set; }
    
    public long LastSequenceNumber { get; set; }
    
    /// <summary>
    /// Year and Mask start as empty strings, not null.
    /// </summary>
    public string Year { get; set; } = string.Empty;

    public string Mask { get; set; } = string.Empty;
}
