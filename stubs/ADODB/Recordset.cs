// Stand-in for ADODB.Recordset: the rows a command gave, read forward (EOF, MoveNext) with the current row's Fields.
using System.Data;

namespace ADODB
{
    public class Recordset
    {
        private readonly DataTable rows;
        private int position;
        private int state;

        internal Recordset(DataTable rows, bool open)
        {
            this.rows = rows;
            state = open ? 1 : 0;
            Fields = new Fields(this, rows.Columns);
        }

        /// <summary>1 (adStateOpen) for a command that gave rows, until Close; else 0.</summary>
        public int State
        {
            get { return state; }
        }

        public Fields Fields { get; }

        public bool EOF
        {
            get { return position >= rows.Rows.Count; }
        }

        public bool BOF
        {
            get { return rows.Rows.Count == 0; }
        }

        public int RecordCount
        {
            get { return rows.Rows.Count; }
        }

        public void MoveNext()
        {
            if (!EOF)
            {
                position++;
            }
        }

        public void MoveFirst()
        {
            position = 0;
        }

        public void Close()
        {
            state = 0;
        }

        internal object Value(int column)
        {
            return EOF ? null : rows.Rows[position][column];
        }
    }
}
