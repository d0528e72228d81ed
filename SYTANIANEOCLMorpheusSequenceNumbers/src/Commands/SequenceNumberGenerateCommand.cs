/*
 * An immutable request to generate a sequence number for an application, agenda, sub-agenda and
 * year, with an optional mask.
 */
using ALTEVO.Core.Processing;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;

public class SequenceNumberGenerateCommand: ICommand<string>
{
    public SequenceNumberGenerateCommand(string applicationCode, string agendaId, string subAgenda, string year, string mask)
    {
        ApplicationCode = applicationCode;
        AgendaId = agendaId;
        SubAgenda = subAgenda;
        Year = year;
        Mask = mask;
    }
    
    public string ApplicationCode { get; }
    public string AgendaId { get; }
    public string SubAgenda { get; }
    public string Year { get; }
    /// <summary>
    /// No value is checked here; the handler validates the values.
    /// </summary>
    public string Mask { get; }
}
