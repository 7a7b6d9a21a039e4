/*
 * Stores objects of one class type under integer keys, where a missing key reads as null and
 * assigning null removes the key. Enumeration and ByIndex both work on a snapshot list of the
 * values.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Obdatix.NCAD.Automation
{

    /// <summary>
    /// Auxillary class handling collections of objects.
    /// </summary>
    /// <typeparam name="T"></typeparam>
    internal abstract class ObjectDictionary<T> : IEnumerable<T>
        where T : class
    {
        private readonly Dictionary<int, T> _items = new Dictionary<int, T>();

        public void Clear()
        {
            _items.Clear();
        }

        public int Count
        {
            get
            {
                return _items.Count;
            }
        }

        public T this[int key]
        {
            get
            {
                // A missing key yields null instead of throwing.
                return _items.TryGetValue(key, out T value) ? value : null;
            }
            internal set
            {
                // A non-null value adds or replaces the entry, and null removes it.
                if (value != null)
                    _items[key] = value;
                else
                    _items.Remove(key);
            }
        }

        // used to get objects by index in collection
        public T ByIndex(int index)
        {
            // Counts down while walking the values in the dictionary's enumeration order. For
            // example, index 2 returns the third value. A negative index, or one at least Count,
            // throws.
            if (index >= 0)
                foreach (T item in new List<T>(_items.Values))
                {
                    if (index == 0) return item;
                    index--;
                }
            throw new ArgumentOutOfRangeException("index");
        }

        #region IEnumerable<T> Members

        public IEnumerator<T> GetEnumerator()
        {
            // Copies the values, so the collection can change during enumeration without
            // invalidating the enumerator.
            return new List<T>(_items.Values).GetEnumerator();
        }

        #endregion IEnumerable<T> Members

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
        #endregion IEnumerable Members
    }
}
