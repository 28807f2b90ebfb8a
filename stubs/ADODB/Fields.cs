// Stand-in for ADODB.Fields: the columns of a recordset, by index or name.
using System.Data;

namespace ADODB
{
    public class Fields
    {
        private readonly Recordset recordset;
        private readonly DataColumnCollection columns;

        internal Fields(Recordset recordset, DataColumnCollection columns)
        {
            this.recordset = recordset;
            this.columns = columns;
        }

        public int Count
        {
            get { return columns.Count; }
        }

        public Field this[int index]
        {
            get { return new Field(recordset, columns[index]); }
        }

        public Field this[string name]
        {
            // Unknown names fail only on use, unlike ADO, which raises at lookup.
            get { return new Field(recordset, columns[name]); }
        }
    }
}
