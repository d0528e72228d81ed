namespace Syvafen.Fenix.UpdateServiceControl
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;

    /// <summary>
    /// Compares two list items by the value of one property, for the manual sorting of the log lists.
    /// Nothing sorts before any value.
    /// </summary>
    internal class PropertyComparer<T> : IComparer<T>
    {
        private readonly PropertyDescriptor property;
        private readonly ListSortDirection direction;

        public PropertyComparer(PropertyDescriptor property, ListSortDirection direction)
        {
            this.property = property;
            this.direction = direction;
        }

        public int Compare(T x, T y)
        {
            object a = property.GetValue(x);
            object b = property.GetValue(y);
            int result = a == null ? (b == null ? 0 : -1) : b == null ? 1 : a is IComparable c ? c.CompareTo(b) : string.CompareOrdinal(a.ToString(), b.ToString());
            return direction == ListSortDirection.Ascending ? result : -result;
        }
    }
}
