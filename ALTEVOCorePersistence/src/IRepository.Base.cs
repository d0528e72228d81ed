namespace ALTEVO.Core.Persistence;

/// <summary>
/// Marker of every repository, whatever its entity type.
/// </summary>
public interface IRepository
{
}
