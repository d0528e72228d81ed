using System;
using System.Collections.Generic;
using System.Linq;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Represents the base class for UAMI's Value Object types.
    /// </summary>
    public abstract class ValueObject : IEquatable<ValueObject>
    {
        /// <summary>
        /// Gets the atomic values.
        /// </summary>
        protected abstract IEnumerable<object> GetAtomicValues();

        protected ValueObject()
        {
            // This default empty constructor is required for ef-core domain concepts v.4.x
        }

        /// <summary>
        /// Returns the hash code for this instance.
        /// </summary>
        /// <returns>A 32-bit signed integer hash code.</returns>
        public override int GetHashCode()
        {
            // XOR of component hashes; null components count as 0. Aggregate without a seed throws
            // when GetAtomicValues yields nothing, so it is seeded with 0.
            return GetAtomicValues()
                .Select(x => x != null ? x.GetHashCode() : 0)
                .Aggregate(0, (x, y) => x ^ y);
        }

        /// <summary>
        /// Determines if this ValueObject is equal to <paramref name="obj"/>
        /// </summary>
        /// <param name="obj">the object to compare</param>
        /// <returns>true - this ValueObject is equal to <paramref name="obj"/>, otherwise false</returns>
        public override bool Equals(object? obj)
        {
            ValueObject? other;

            // Two items are equal if their types are the same and their components are equal
            return this == obj ||
                   obj != null &&
                   obj.GetType() == GetType() &&
                   (other = obj as ValueObject) != null &&
                   Equals(other);
        }

        /// <summary>
        /// Determines if this ValueObject is equal to <paramref name="other"/>
        /// </summary>
        /// <param name="other">the object to compare</param>
        /// <returns>true - this ValueObject is equal to <paramref name="other"/>, otherwise false</returns>
        public bool Equals(ValueObject? other)
        {
            // Values of different concrete types never compare equal, even with identical
            // components.
            if (other == null || other.GetType() != GetType())
            {
                return false;
            }

            var thisValues = GetAtomicValues().GetEnumerator();
            var otherValues = other.GetAtomicValues().GetEnumerator();
            bool thisHasNext = false, otherHasNext = false;

            // Components are compared pairwise in order; one side being null while the other is
            // not means inequality.
            while ((thisHasNext = thisValues.MoveNext()) & (otherHasNext = otherValues.MoveNext()))
            {
                if ((thisValues.Current == null) ^
                    (otherValues.Current == null))
                {
                    return false;
                }

                if (thisValues.Current != null &&
                    !thisValues.Current.Equals(otherValues.Current))
                {
                    return false;
                }
            }

            // Both sequences must end together; a differing component count means inequality.
            return !thisHasNext && !otherHasNext;
        }

        /// <summary>
        /// equal operator overload
        /// </summary>
        public static bool operator ==(ValueObject? left, ValueObject? right)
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
        public static bool operator !=(ValueObject? left, ValueObject? right)
        {
            return !(left == right);
        }
    }
}
