namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Marker of every entity type, whatever its key.
    /// </summary>
    public interface IEntity
    {
    }

    /// <summary>
    /// A base entity with a typed key.
    /// </summary>
    public interface IBaseEntity<TKey> : IBaseEntity, IEntity<TKey>
    {
    }
}
