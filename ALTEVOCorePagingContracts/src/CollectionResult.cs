namespace ALTEVO.Core.Paging.Contracts;

/// <summary>
/// One page of a list: the items of the page and the count of the whole filtered set.
/// </summary>
public class CollectionResult<T>
{
    /// <summary>
    /// A result with no items and a zero total; each read gives a new instance.
    /// </summary>
    public static CollectionResult<T> Empty => new CollectionResult<T> { Items = new List<T>(), TotalCount = 0 };

    public IList<T> Items { get; set; }

    /// <summary>
    /// The count of all matching records, not only of those in Items.
    /// </summary>
    public long TotalCount { get; set; }
}
