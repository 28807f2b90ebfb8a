/*
 * Holds two serializable lists, column titles and boolean masks; the constructor starts both
 * empty, so neither is null after construction.
 */
using System.Collections.Generic;

using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.Shared
{
    [DataContract]
    public partial class ColumnInfo
    {
        [DataMember]
        public List<string> ColumnTitle { set; get; }

        [DataMember]
        public List<bool> ColumnMask { set; get; }

        public ColumnInfo()
        {
            this.ColumnTitle = new List<string>();
            this.ColumnMask = new List<bool>();
        }
    }
}
