/*
 * Strongly typed list of FilterCriteria built on CollectionBase, whose List property does the
 * storage, so every add, insert, remove and index set passes through CollectionBase's validation.
 * It also implements ITypedList, so data-bound grids take FilterCriteria's columns from the type
 * itself. A typed enumerator supports foreach.
 */
using System.Windows.Forms;
using System.Data.OleDb;
using System.Collections;
using System.ComponentModel;

using ValleRo.RenleRo;

using ValtaRa;


namespace ValleRo.RenleRo
{
    [System.Serializable()]
    public class FilterCriteriaCollection : System.Collections.CollectionBase, ITypedList
    {
        // Strongly Typed Collection of FilterCriterias. Our class inherits 
        // from System.Collections.CollectionBase 
        public FilterCriteriaCollection()
        {
        }

        /// <summary>
        /// Copy constructor: adds each element of value in order, and a null value throws
        /// NullReferenceException.
        /// </summary>
        public FilterCriteriaCollection(FilterCriteriaCollection value)
        {
            this.AddRange(value);
        }

        public FilterCriteriaCollection(FilterCriteria[] value)
        {
            this.AddRange(value);
        }

        public FilterCriteria this[int index]
        {
            get
            {
                // The cast throws InvalidCastException if something other than a FilterCriteria
                // was stored through the untyped IList interface.
                return (FilterCriteria)List[index];
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(FilterCriteria value)
        {
            // Returns the index where the item landed; duplicates are allowed, while null is
            // rejected by CollectionBase's validation with ArgumentNullException.
            return (List.Add(value));
        }

        public void AddRange(FilterCriteria[] value)
        {
            for (int i = 0; i < value.Length; i++)
            {
                this.Add(value[i]);
            }
        }

        public void AddRange(FilterCriteriaCollection value)
        {
            for (int i = 0; i < value.Count; i++)
            {
                this.Add(value[i]);
            }
        }

        public bool Contains(FilterCriteria value)
        {
            // Contains, IndexOf and Remove match items with Equals; CollectionBase makes Remove
            // throw ArgumentException when the item is absent.
            return (List.Contains(value));
        }

        public void CopyTo(FilterCriteria[] array, int index)
        {
            List.CopyTo(array, index);
        }

        public int IndexOf(FilterCriteria value)
        {
            return (List.IndexOf(value));
        }

        public void Insert(int index, FilterCriteria value)
        {
            List.Insert(index, value);
        }


        /// <summary>
        /// Hides CollectionBase.GetEnumerator with a typed version, so foreach yields
        /// FilterCriteria without casts.
        /// </summary>
        public FilterCriteriaCollection.FilterCriteriaEnumerator GetEnumerator()
        {
            return new FilterCriteriaCollection.FilterCriteriaEnumerator(this);
        }

        public void Remove(FilterCriteria value)
        {
            List.Remove(value);
        }

        System.ComponentModel.PropertyDescriptorCollection System.ComponentModel.ITypedList.GetItemProperties(System.ComponentModel.PropertyDescriptor[] Properties)
        {
            // The passed descriptors are ignored; the columns always come from FilterCriteria's
            // own properties, so an empty list still shows them.
            return System.ComponentModel.TypeDescriptor.GetProperties(typeof(FilterCriteria));
        }

        string System.ComponentModel.ITypedList.GetListName(System.ComponentModel.PropertyDescriptor[] Properties)
        {
            // Returns a fixed list name for binding, whatever descriptors are passed.
            return "FilterCriteria";
        }

        public class FilterCriteriaEnumerator : System.Collections.IEnumerator
        {
            // Strongly Typed Enumerator of FilterCriterias.

            private System.Collections.IEnumerator baseEnumerator;
            private System.Collections.IEnumerable temp;

            public FilterCriteriaEnumerator(FilterCriteriaCollection mappings)
            {
                // The cast to IEnumerable makes GetEnumerator resolve to the CollectionBase
                // implementation over the inner list, not to the typed GetEnumerator above, which
                // would return another FilterCriteriaEnumerator instead of a base one.
                this.temp = ((System.Collections.IEnumerable)(mappings));
                this.baseEnumerator = temp.GetEnumerator();
            }

            public FilterCriteria Current
            {
                get
                {
                    return (FilterCriteria)baseEnumerator.Current;
                }
            }

            object System.Collections.IEnumerator.Current
            {
                get
                {
                    return baseEnumerator.Current;
                }
            }

            public bool MoveNext()
            {
                // Changing the collection after the enumerator was created invalidates it, and
                // MoveNext then throws InvalidOperationException.
                return baseEnumerator.MoveNext();
            }

            /// <summary>
            /// The explicit IEnumerator members forward to the same base calls as the public ones.
            /// </summary>
            bool System.Collections.IEnumerator.MoveNext()
            {
                return baseEnumerator.MoveNext();
            }

            public void Reset()
            {
                baseEnumerator.Reset();
            }

            void System.Collections.IEnumerator.Reset()
            {
                baseEnumerator.Reset();
            }
        }
    }
}
