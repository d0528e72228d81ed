namespace ALTEVO.Core.Paging.Contracts.Filters;

/// <summary>
/// Offset/limit paging, sent as the query arguments "Offset" and "Limit".
/// </summary>
public class PagingFilter
{
    public int Offset { get; set; }

    public int Limit { get; set; } = 100;
}
