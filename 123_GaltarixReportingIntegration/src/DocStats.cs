/*
 * Counts page and document events for one document and records deleted field rows per field name,
 * as a data contract. Equality is by value: Equals defers to operator ==, which compares every
 * flag and counter and then the DeletedFieldRows map through CompareDeletedRows. GetHashCode folds
 * a subset of the same values together with GetDeletedFieldRowsHashCode.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration
{
    [DataContract( Name ="DocStats", Namespace = "")]
    internal class DocStats : IDocStats
    {   
        [DataMember]
        public bool IsDeleted
        { get; set; }

        [DataMember]
        public bool IsCreated
        { get; set; }

        [DataMember]
        public bool IsCreatedBySplit
        { get; set; }

        [DataMember]
        public bool IsExported
        { get; set; }

        [DataMember]
        public bool IsCompleted
        { get; set; }

        [DataMember]
        public bool IsMovedIn
        { get; set; }

        [DataMember]
        public bool IsMovedOut
        { get; set; }

        [DataMember]
        public int PagesDeleted
        { get; set; }

        [DataMember]
        public int PagesReplaced
        { get; set; }

        [DataMember]
        public int PagesCreated
        { get; set; }

        [DataMember]
        public int PagesMovedIntoBatch
        { get; set; }

        [DataMember]
        public int PagesMovedOutOfBatch
        { get; set; }

        [DataMember]
        public IDictionary<string, HashSet<int>> DeletedFieldRows
        { get; set; }

        /// <summary>
        /// DataContract deserializers do not run constructors, so a deserialized instance gets
        /// DeletedFieldRows only from the data.
        /// </summary>
        public DocStats()
        {
            DeletedFieldRows = new Dictionary<string, HashSet<int>>();
        }

        #region public method overrides
        public override bool Equals(System.Object obj)
        {
            // The is check turns null or another type into false before operator == dereferences
            // both sides.
            return obj is DocStats && this == (DocStats)obj;
        }

        public override int GetHashCode()
        {
            // IsCreatedBySplit and IsExported are left out of the hash, which still gives equal
            // objects equal hashes; any member added here must also be compared in ==. XOR lets
            // values cancel: PagesDeleted 3 and PagesCreated 3 add nothing.
            return (Convert.ToInt32(IsDeleted) ^ Convert.ToInt32(IsCreated)
                ^ Convert.ToInt32(IsCompleted)
                ^ Convert.ToInt32(IsMovedIn)
                ^ Convert.ToInt32(IsMovedOut) )
                   ^ PagesDeleted ^ PagesReplaced ^ PagesCreated
                   ^ PagesMovedIntoBatch ^ PagesMovedOutOfBatch
                   ^ GetDeletedFieldRowsHashCode();
        }

        /// <summary>
        /// Both operands must be non-null, since each is dereferenced.
        /// </summary>
        public static bool operator ==(DocStats x, DocStats y)
        {
            return    x.IsDeleted == y.IsDeleted
                   && x.IsCreated == y.IsCreated
                   && x.IsCreatedBySplit == y.IsCreatedBySplit
                   && x.IsExported == y.IsExported
                   && x.IsCompleted == y.IsCompleted
                   && x.IsMovedIn == y.IsMovedIn
                   && x.IsMovedOut == y.IsMovedOut
                   && x.PagesDeleted == y.PagesDeleted 
                   && x.PagesReplaced == y.PagesReplaced
                   && x.PagesCreated == y.PagesCreated
                   && x.PagesMovedIntoBatch == y.PagesMovedIntoBatch
                   && x.PagesMovedOutOfBatch == y.PagesMovedOutOfBatch
                   && CompareDeletedRows( x, y );
        }

        public static bool operator !=(DocStats x, DocStats y)
        {
            return !( x == y );
        }
        #endregion

        #region private methods
        /// <summary>
        /// Walks both maps in step by enumeration order, so equal content counts as equal only when
        /// the keys, and each set's numbers, enumerate in the same order. The final MoveNext makes
        /// a longer second map unequal.
        /// </summary>
        private static bool CompareDeletedRows(DocStats x, DocStats y)
        {
            using ( var e1 = x.DeletedFieldRows.GetEnumerator() )
            using ( var e2 = y.DeletedFieldRows.GetEnumerator() )
            {
                while ( e1.MoveNext() )
                {
                    if ( ( e2.MoveNext() )
                         && ( e1.Current.Key == e2.Current.Key )
                         && Enumerable.SequenceEqual<int>( e1.Current.Value, e2.Current.Value ) )
                    {
                        continue;
                    }
                    else
                    {
                        return false;
                    }
                }
                return !e2.MoveNext();
            }
        }

        private int GetDeletedFieldRowsHashCode()
        {
            int prime = 31;
            int result = 0;
            foreach ( var item in DeletedFieldRows )
            {
                // Order-dependent like CompareDeletedRows. For a key a with rows {1}, result
                // becomes hash(a) and then 31 times that plus 1, with int overflow wrapping in an
                // unchecked context.
                result = ( prime * result ) + ( item.Key.GetHashCode() );
                foreach ( int value in item.Value )
                {
                    result = ( prime * result ) + ( value.GetHashCode() );
                }
            }
            return result;
        }

        #endregion
    }
}
