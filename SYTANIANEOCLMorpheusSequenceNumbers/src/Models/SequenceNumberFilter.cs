/*
 * Listing criteria. Agenda follows the model's name rather than the entity's AgendaId.
 */
namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;

public class SequenceNumberFilter
{
    public string ApplicationCode { get; set; }
    
    public string Agenda { get; set; }
    
    public string SubAgenda { get; set; }
    
    public string Year { get; set; }
}
