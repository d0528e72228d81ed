namespace ALTEVO.Core.Persistence.Pagination;

public interface IPaginable
{
    /// <summary>
    /// Determines the position of the data in a sequence from a given number
    /// </summary>
    object SequenceId { get; set; }
}
