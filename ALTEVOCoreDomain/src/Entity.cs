using System;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Represents the base class for UAMI's entity types.
    /// </summary>
    /// <typeparam name="TKey">The primary key type.</typeparam>
    public abstract class Entity<TKey> : IEntity<TKey>
    {
        /// <summary>
        /// Leaves Id at its default; only the keyed constructor enforces a non-default Id.
        /// </summary>
        protected Entity()
        {
            // This default empty constructor is required for ef-core domain concepts v.4.x
        }

        /// <summary>
        /// Entity constructor
        /// </summary>
        /// <param name="id">the unique identifier for this entity</param>
        protected Entity(TKey id)
        {
            if (id == null)
                throw new ArgumentNullException(nameof(id));

            // A default key such as 0 or Guid.Empty is rejected, so a constructed entity always
            // carries an assigned key.
            if (id.Equals(default(TKey)))
                throw new ArgumentOutOfRangeException(nameof(id));

            this.Id = id;
        }

        /// <summary>
        /// Gets the unique Id of the Entity.
        /// </summary>
        public TKey Id { get; protected set; }

        /// <summary>
        /// Determines if this Entity is equal to <paramref name="obj"/>
        /// </summary>
        /// <param name="obj">the object to compare</param>
        /// <returns>true - this Entity is equal to <paramref name="obj"/>, otherwise false</returns>
        public override bool Equals(object? obj)
        {
            // Identity is the Id alone; equality holds for any Entity<TKey> with an equal Id,
            // whatever its other state.
            var entityObj = obj as Entity<TKey>;
            if (entityObj != null)
                return Object.Equals(this.Id, entityObj.Id);
            return false;
        }

        /// <summary>
        /// Returns the hash code for this instance.
        /// </summary>
        /// <returns>A 32-bit signed integer hash code.</returns>
        public override int GetHashCode()
        {
            // Throws when Id is null, which is possible only through the parameterless
            // constructor.
            return this.Id.GetHashCode();
        }

        /// <summary>
        /// equal operator overload
        /// </summary>
        public static bool operator ==(Entity<TKey>? left, Entity<TKey>? right)
        {
            // Object.Equals avoids recursing into this operator for the null check.
            if (Object.Equals(left, null))
                return (Object.Equals(right, null)) ? true : false;
            else
                return left.Equals(right);
        }

        /// <summary>
        /// non-equal operator overload
        /// </summary>
        public static bool operator !=(Entity<TKey>? left, Entity<TKey>? right)
        {
            return !(left == right);
        }
    }
}
