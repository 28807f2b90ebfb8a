/*
 * Read-only view of an ObservableDictionary's values that counts and enumerates through the
 * dictionary itself, so it reflects the current contents in the dictionary's enumeration order.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Galtarix.Shared.WPF.Classes
{
    public class ValueCollection<TKey, TValue> : ImmutableCollectionBase<TValue>
    {
        private ObservableDictionary<TKey, TValue> dictionary;

        public ValueCollection(ObservableDictionary<TKey, TValue> dictionary)
        {
            this.dictionary = dictionary;
        }

        public override int Count
        {
            get { return this.dictionary.Count; }
        }

        public override void CopyTo(TValue[] array, int arrayIndex)
        {
            // Space is not checked up front: three values, arrayIndex 1 and a three-slot array
            // fill slots 1 and 2, then throw IndexOutOfRangeException.
            if (array == null) throw new ArgumentNullException();

            foreach (KeyValuePair<TKey, TValue> item in this.dictionary)
            {
                array[arrayIndex] = item.Value;
                arrayIndex++;
            }
        }


        public override IEnumerator<TValue> GetEnumerator()
        {
            foreach (KeyValuePair<TKey, TValue> item in this.dictionary)
            {
                yield return item.Value;
            }
        }
    }
}
