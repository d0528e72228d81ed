namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Specifies the base requirements for UAMI's entity types.
    /// </summary>
    /// <typeparam name="TKey">The primary key type.</typeparam>
    public interface IEntity<TKey> : IEntity
    {
        /// <summary>
        /// Gets the unique Id (primary key) of the Entity.
        /// </summary>
        TKey Id { get; }
    }
}
