/*
 * Keeps one counter per key (application code, agenda, sub-agenda, year) in a repository and
 * renders issued numbers through a text mask such as "{app}-{year}-{sequence:DDDDD}".
 * GetNextSequenceNumberAsync first ensures the counter row exists, then calls the repository's
 * GetNextSequenceNumberAsync and fills the returned row's mask. It does that through
 * GetStringFromMask, which uses ParseMask to split placeholders and GetFormatedParamater to
 * resolve and size each value. InitializeSequenceNumberAsync creates or resets a counter, and
 * ValidationMaskAsync reuses ParseMask alone. Missing sub-agenda and year are stored and matched
 * as empty strings.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Exceptions;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Resources;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Identity;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using System.Diagnostics;
using System.Text.RegularExpressions;
using CoreMessages = SYTANIA.NEO.CL.Morpheus.Core.Resources.Messages;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;

public class SequenceNumberService : BaseService, ISequenceNumberService
{
    /// <summary>
    /// Any 'D' in a placeholder's format switches left padding from spaces to zeros. The format's
    /// other characters only count toward its width.
    /// </summary>
    private const char NUMBER_CHARACTER = 'D';
    private const string FORMAT_SEPARATOR = ":";

    private const string APP_CODE_KEY = "app";
    private const string AGENDA_KEY = "agenda";
    private const string SUBAGENDA_KEY = "subAgenda";
    private const string YEAR_KEY = "year";
    private const string SEQUENCE_NUMBER_KEY = "sequence";
    private const string ORGANIZATION_KEY = "org";

    /// <summary>
    /// Only these six names may come before the separator inside braces. The check is
    /// case-sensitive, so {Year} is rejected as unknown.
    /// </summary>
    private static string[] KEYS = { APP_CODE_KEY, AGENDA_KEY, SUBAGENDA_KEY, YEAR_KEY, SEQUENCE_NUMBER_KEY, ORGANIZATION_KEY };

    public SequenceNumberService(ILogger<SequenceNumberService> logger
        , IRuntimeContext runtimeContext
        , ISequenceNumberRepository sequenceNumberRepository
        , IOrganizationClient organizationClient)
        : base(logger)
    {
        RuntimeContext = runtimeContext;
        SequenceNumberRepository = sequenceNumberRepository;
        OrganizationClient = organizationClient;
    }

    protected ISequenceNumberRepository SequenceNumberRepository { get; }

    protected IOrganizationClient OrganizationClient { get; }

    protected IRuntimeContext RuntimeContext { get; }

    public async Task<string> GetNextSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda, string? year = null, string? mask = null, CancellationToken ct = default)
    {
        Logger.LogInformation(string.Format(CoreMessages.LogStartMethod, nameof(GetNextSequenceNumberAsync)));

        // A null initial number is passed, so a counter created here starts at 0 and carries the
        // caller's mask.
        var seqNum = await GetOrAddSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, null, mask, ct);
        // Throws only when neither the caller nor the stored counter supplies a mask.
        if (string.IsNullOrEmpty(mask) && string.IsNullOrEmpty(seqNum.Mask))
        {
            throw new ArgumentNullException(Messages.MaskIsEmpty);
        }

        var stopwatch = Stopwatch.StartNew();

        var sequenceNumber = await SequenceNumberRepository.GetNextSequenceNumberAsync(applicationCode, agendaId, subAgenda ?? string.Empty, year ?? string.Empty, mask, ct);

        stopwatch.Stop();

        Logger.LogInformation($"Query to generate the next serial number persisted '{stopwatch.Elapsed}'");

        if (sequenceNumber == null)
        {
            throw new KeyNotFoundException($"{applicationCode}, {agendaId}, {year}");
        }

        // Renders the mask stored on the row the repository returned, using that row's
        // LastSequenceNumber as the {sequence} value.
        var result = await GetStringFromMask(sequenceNumber.Mask, sequenceNumber.ApplicationCode, sequenceNumber.AgendaId, sequenceNumber.SubAgenda, sequenceNumber.Year, sequenceNumber.LastSequenceNumber, ct);

        Logger.LogInformation(string.Format(CoreMessages.LogEndMethod, nameof(GetNextSequenceNumberAsync)));

        return result;
    }

    /// <summary>
    /// Creates the counter when it is absent, starting at initialSequenceNumber or 0. An existing
    /// counter is reset only when a value is given, and its mask is left as is. A failed add is not
    /// retried here, and the method returns true whenever no exception escapes.
    /// </summary>
    public async Task<bool> InitializeSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda, string? year = null, long? initialSequenceNumber = null, string? mask = null, CancellationToken ct = default)
    {
        var seqNumb = await GetSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, initialSequenceNumber, mask, ct);
        if (seqNumb is null)
        {
            seqNumb = await AddSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, initialSequenceNumber, mask, ct);
        }
        else  if(initialSequenceNumber.HasValue)
        {
            seqNumb.LastSequenceNumber = initialSequenceNumber.Value;
           
            seqNumb.Touched(RuntimeContext.Security.User);

            await SequenceNumberRepository.UpdateAsync(seqNumb, ct);
        }
        return seqNumb != null;
    }

    public async Task<bool> ValidationMaskAsync(string mask, CancellationToken ct = default)
    {
        // ParseMask returns a list for every mask it accepts and throws MaskException otherwise,
        // so this yields true or throws.
        return ParseMask(mask) != null;
    }

    /// <summary>
    /// Reads the counter for the key and adds one if it is absent. When the add throws, a second
    /// read decides between continuing with the row found and rethrowing the original exception.
    /// </summary>
    private async Task<SequenceNumber> GetOrAddSequenceNumberAsync(string applicationCode, string agendaId, string? subAgenda = null, string? year = null, long? initialSequenceNumber = null, string? mask = null, CancellationToken ct = default)
    {
        var seqNumb = await GetSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, initialSequenceNumber, mask, ct);

        if (seqNumb is null)
        {
            try
            {
                seqNumb = await AddSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, initialSequenceNumber, mask, ct);
            }
            catch (Exception)
            {
                // Another request may have stored the counter for this key in the meantime.
                seqNumb = await GetSequenceNumberAsync(applicationCode, agendaId, subAgenda, year, initialSequenceNumber, mask, ct);
                if (seqNumb is null)
                {
                    throw;
                }
            }
        }
        return seqNumb;
    }

    private async Task<SequenceNumber?> GetSequenceNumberAsync(string applicationCode, string agendaId, string? subAgenda = null, string? year = null, long? initialSequenceNumber = null, string? mask = null, CancellationToken ct = default)
    {
        // Nulls become empty strings so lookups match rows written by AddSequenceNumberAsync,
        // which normalizes the same way. Returns the first match after the default base entity
        // filter, or null.
        year = year ?? string.Empty;
        subAgenda = subAgenda ?? string.Empty;
        return SequenceNumberRepository.Get(sn =>
            sn.ApplicationCode == applicationCode && sn.AgendaId == agendaId && sn.SubAgenda == subAgenda && sn.Year == year).ApplyBaseEntityFilter(BaseEntityFilter.Default).FirstOrDefault();
    }

    private async Task<SequenceNumber> AddSequenceNumberAsync(string applicationCode, string agendaId, string? subAgenda = null, string? year = null, long? initialSequenceNumber = null, string? mask = null, CancellationToken ct = default)
    {
        var user = RuntimeContext.Security.User;
        year = year ?? string.Empty;
        subAgenda = subAgenda ?? string.Empty;
        // The id is a new GUID string and the owner is the user's first selected organization. The
        // counter is marked released before AddAsync stores it.
        var seqNumb = new SequenceNumber(Guid.NewGuid().ToString(), user, user.GetSelectedOrganizations().FirstOrDefault()!)
        {
            Name = await GetOrganizationName(ct),
            ApplicationCode = applicationCode,
            AgendaId = agendaId,
            SubAgenda = subAgenda ?? string.Empty,
            Year = year,
            Mask = mask,
            LastSequenceNumber = initialSequenceNumber ?? 0
        };

        seqNumb.MarkAsReleased(user);

        await SequenceNumberRepository.AddAsync(seqNumb, ct);

        return seqNumb;
    }

    /// <summary>
    /// Replaces every occurrence of each parsed placeholder with its value. For example,
    /// "{app}-{sequence:DDDDD}" with app "INV" and number 42 gives "INV-00042".
    /// </summary>
    private async Task<string> GetStringFromMask(string mask, string appCode, string agenda, string subAgenda, string year, long sequenceNumber, CancellationToken ct = default)
    {
        var maskParts = ParseMask(mask);
        foreach (var item in maskParts)
        {
            if (KEYS.Contains(item[0]))
            {
                string value;
                if (item.Length > 1)
                {
                    // Rebuilds the placeholder text from its parts so Replace hits exactly what
                    // appeared in the mask, including an empty format such as {app:}.
                    var template = "{" + string.Join(FORMAT_SEPARATOR, item) + "}";
                    value = await GetFormatedParamater(item[0], item[1], appCode, agenda, subAgenda, year, sequenceNumber, ct);
                    mask = mask.Replace(template, value);
                }
                else
                {
                    var template = "{" + item[0] + "}";
                    value = await GetFormatedParamater(item[0], null, appCode, agenda, subAgenda, year, sequenceNumber, ct);
                    mask = mask.Replace(template, value);
                }
            }
            else
            {
                var message = string.Format(Messages.UnknownMaskParameter, item[0]);
                Logger.LogError(message);
                throw new MaskException(message);
            }
        }

        return mask;
    }

    /// <summary>
    /// Resolves one key to its raw value, then sizes it to the format's length. With no format or
    /// an empty one, the raw value is returned unchanged.
    /// </summary>
    private async Task<string> GetFormatedParamater(string paramName, string? format, string appCode, string agenda, string subAgenda, string year, long sequenceNumber, CancellationToken ct = default)
    {
        string value;
        switch (paramName)
        {
            case APP_CODE_KEY: value = appCode; break;
            case AGENDA_KEY: value = agenda; break;
            case SUBAGENDA_KEY: value = subAgenda ?? string.Empty; break;
            case YEAR_KEY: value = year ?? string.Empty; break;
            case SEQUENCE_NUMBER_KEY: value = sequenceNumber.ToString(); break;
            case ORGANIZATION_KEY: value = await GetOrganizationShortcut(ct); break;
            default:
                {
                    var message = string.Format(Messages.UnknownMaskParameter, paramName);
                    Logger.LogError(message);
                    throw new MaskException(message);
                }
        }

        if (string.IsNullOrEmpty(format))
        {
            return value;
        }

        // With value "123456" and format "DDD", the last three characters, "456", are kept. With
        // value "7" and format "XX", the result is " 7".
        var size = format?.Length ?? 0;

        if (value.Length < size)
        {
            var paddingChar = format!.Contains(NUMBER_CHARACTER) ? '0' : ' ';
            value = value.PadLeft(size, paddingChar);
        }
        else if (value.Length > size)
        {
            // Si hay más caracteres en sequenceNumber que los del formato, dejo sólo los del formato
            value = value.Remove(0, value.Length - size);
        }

        return value;
    }

    /// <summary>
    /// Takes the text between each pair of braces (non-greedy) and splits it on ':' into a key and
    /// an optional format. Unknown keys, and part lists longer than two such as "{sequence:D:D}",
    /// raise MaskException. A mask without braces yields an empty list.
    /// </summary>
    private List<string[]> ParseMask(string mask)
    {
        var regex = "{(.*?)}";
        IEnumerable<string[]> keys = Regex.Matches(mask, regex).Select(m => m.Value.Substring(1, (m.Value.Length - 2))).ToList().Select(kv => kv.Split(FORMAT_SEPARATOR));
        foreach (var item in keys)
        {
            if (KEYS.Contains(item[0]))
            {
                if (item.Length > 2)
                {
                    var message = string.Format(Messages.BadMaskFormat, item[0]);
                    Logger.LogError(message);
                    throw new MaskException(message);
                }
            }
            else
            {
                var message = string.Format(Messages.UnknownMaskParameter, item[0]);
                Logger.LogError(message);
                throw new MaskException(message);
            }
        }

        return keys.ToList();
    }

    private async Task<string> GetOrganizationShortcut(CancellationToken ct = default)
    {
        var org = await OrganizationClient.GetOrganizationById(RuntimeContext.Security.SelectedOrganizationId, RuntimeContext.Security.TenantId, true);
        // Keeps at most seven characters and then trims trailing spaces, so "Region A" gives
        // "Region". A missing organization or name gives an empty string.
        var orgName = org?.Name == null ? string.Empty : org.Name.Length > 7 ? org.Name.Substring(0, 7) : org.Name;

        return orgName.TrimEnd();
    }

    private async Task<string> GetOrganizationName(CancellationToken ct = default)
    {
        // Returns null when the organization is not found, and AddSequenceNumberAsync stores that
        // as the counter's Name.
        var org = await OrganizationClient.GetOrganizationById(RuntimeContext.Security.SelectedOrganizationId, RuntimeContext.Security.TenantId, true);
        return org?.Name;
    }
}
