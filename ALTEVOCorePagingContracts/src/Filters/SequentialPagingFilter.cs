namespace ALTEVO.Core.Paging.Contracts.Filters;

/// <summary>
/// Cursor paging: the page after (or before) the record with LastRecordId.
/// </summary>
public class SequentialPagingFilter
{
    public string LastRecordId { get; set; }

    public PagingDirection Direction { get; set; }

    public int PageSize { get; set; } = 100;
}

public enum PagingDirection
{
    Next = 0,
    Previous = 1
}
