// Stand-in for the native document engine (see EngineObject.cs): the table of a SQL database, which hands on to the
// database through ODBC (System.Data.Odbc) with the table's connection string, or, where the table has none of its own,
// its project database's connection's (the connection and its type). Its fields are the table's columns, read from the
// table once for each connection string and table name: their names and types (number, date, boolean, else text).
// A query selects every column of the table's rows that meet its criteria (a field, an operator and a value each,
// joined with AND, or with OR where added so, in the order added), at most AddSelectTop's number of rows, with each
// value passed as a parameter of its field's type; its record set holds the rows found, with each cell's value as text
// (empty for NULL). A failing connection or query throws the database's error.
using System;
using System.Collections.Generic;
using System.Data.Odbc;
using System.Globalization;
using System.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscSQLDataTableClass
    {
        private string fieldsRead;
        private CscSQLTableFieldClass[] fields = new CscSQLTableFieldClass[0];

        private CscConnection Connection => Find<CscDatabaseClass>()?.Connection;

        public override string ConnectionString
        {
            get { return Values.ContainsKey("ConnectionString") ? base.ConnectionString : Connection?.ConnectionString ?? string.Empty; }
            set { base.ConnectionString = value; }
        }

        public override object ConnectionType
        {
            get { return Values.ContainsKey("ConnectionType") ? base.ConnectionType : Connection?.ConnectionType; }
            set { base.ConnectionType = value; }
        }

        internal OdbcConnection Open()
        {
            var connection = new OdbcConnection(ConnectionString);
            connection.Open();
            return connection;
        }

        /// <summary>The table's columns; none where no connection or no table is named.</summary>
        private CscSQLTableFieldClass[] Fields()
        {
            string source = ConnectionString + "\n" + TableName;
            if (ConnectionString.Length == 0 || string.IsNullOrEmpty(TableName)) return new CscSQLTableFieldClass[0];
            if (source == fieldsRead) return fields;
            using (var connection = Open())
            using (var reader = new OdbcCommand("SELECT * FROM " + TableName + " WHERE 1 = 0", connection).ExecuteReader())
                fields = Enumerable.Range(0, reader.FieldCount).Select(i => new CscSQLTableFieldClass
                {
                    Values = { ["FieldName"] = reader.GetName(i), ["FieldType"] = TypeOf(reader.GetFieldType(i)) }
                }).ToArray();
            fieldsRead = source;
            return fields;
        }

        private static CscSQLFieldType TypeOf(Type type)
        {
            if (type == typeof(bool)) return CscSQLFieldType.kCscSFT_BooleanAsInt;
            if (type == typeof(DateTime)) return CscSQLFieldType.kCscSFT_DateTime;
            if (type.IsPrimitive && type != typeof(char) || type == typeof(decimal)) return CscSQLFieldType.kCscSFT_Double;
            return CscSQLFieldType.kCscSFT_String;
        }

        public override int FieldCount() => Fields().Length;

        public override CscSQLTableField FieldByIndex(int Index) => Fields()[Index];

        public override CscSQLQuery CreateQuery() => new CscSQLQueryClass { Owner = this };
    }

    internal partial class CscSQLQueryClass
    {
        private static readonly Dictionary<CscOperatorType, string> Operators = new Dictionary<CscOperatorType, string>
        {
            { CscOperatorType.kCscOpEqual, "=" }, { CscOperatorType.kCscOpNotEqual, "<>" }, { CscOperatorType.CscLessGreater, "<>" },
            { CscOperatorType.kCscOpLess, "<" }, { CscOperatorType.kCscOpLessOrEqual, "<=" }, { CscOperatorType.kCscOpGreater, ">" },
            { CscOperatorType.kCscOpGreaterOrEqual, ">=" }, { CscOperatorType.kCscOpLike, "LIKE" },
        };

        private int top;
        private readonly List<Tuple<string, CscSQLTableFieldClass, CscOperatorType, string>> criteria = new List<Tuple<string, CscSQLTableFieldClass, CscOperatorType, string>>();

        private CscSQLDataTableClass Table => (CscSQLDataTableClass)Owner;

        public override void AddSelectTop(int NrRecords) => top = NrRecords;

        public override void AddWhereField(CscSQLTableField pSQLTableField, CscOperatorType comparisonOperator, string Operand) =>
            criteria.Add(Tuple.Create(" AND ", As<CscSQLTableFieldClass>(pSQLTableField), comparisonOperator, Operand));

        public override void AddWhereFieldWithOr(CscSQLTableField pSQLTableField, CscOperatorType comparisonOperator, string Operand) =>
            criteria.Add(Tuple.Create(" OR ", As<CscSQLTableFieldClass>(pSQLTableField), comparisonOperator, Operand));

        public override string Query => "SELECT * FROM " + Table.TableName + string.Concat(criteria.Select((c, i) =>
            (i == 0 ? " WHERE " : c.Item1) + "\"" + c.Item2.FieldName.Replace("\"", "\"\"") + "\" " + Operators[c.Item3] + " ?"));

        /// <summary>A value as a parameter of its field's type (a boolean as the engine writes it, 0 or not 0).</summary>
        private static OdbcParameter Parameter(CscSQLFieldType type, string value)
        {
            switch (type)
            {
                case CscSQLFieldType.kCscSFT_Double:
                    return new OdbcParameter { OdbcType = OdbcType.Double, Value = double.Parse(value, CultureInfo.CurrentCulture) };
                case CscSQLFieldType.kCscSFT_DateTime:
                    return new OdbcParameter { OdbcType = OdbcType.DateTime, Value = DateTime.Parse(value, CultureInfo.CurrentCulture) };
                case CscSQLFieldType.kCscSFT_BooleanAsInt:
                    return new OdbcParameter { OdbcType = OdbcType.Bit, Value = bool.TryParse(value, out bool flag) ? flag : int.Parse(value, CultureInfo.InvariantCulture) != 0 };
                default:
                    return new OdbcParameter { OdbcType = OdbcType.NVarChar, Value = value };
            }
        }

        public override CscSQLRecordset ExecuteQuery()
        {
            var recordset = new CscSQLRecordsetClass();
            var rows = (CscSQLRowsClass)recordset.Rows;
            using (var connection = Table.Open())
            using (var command = new OdbcCommand(Query, connection))
            {
                foreach (var criterion in criteria) command.Parameters.Add(Parameter(criterion.Item2.FieldType, criterion.Item4));
                using (var reader = command.ExecuteReader())
                    while ((top <= 0 || rows.Items.Count < top) && reader.Read())
                    {
                        var row = new CscSQLRowClass();
                        for (int i = 0; i < reader.FieldCount; i++)
                            row.Cells.Add(new CscSQLCellClass { Values = { ["Name"] = reader.GetName(i), ["Value"] = System.Convert.ToString(reader.GetValue(i), CultureInfo.CurrentCulture) } });
                        rows.AddItem(row, -1);
                    }
            }
            return recordset;
        }
    }

    internal partial class CscSQLRecordsetClass
    {
        public override int RecordCount => ((CscSQLRowsClass)Rows).Items.Count;

        public override CscSQLRow RowByIndex(int Index) => (CscSQLRow)((CscSQLRowsClass)Rows).Items[Index];
    }

    internal partial class CscSQLRowClass
    {
        internal readonly List<CscSQLCellClass> Cells = new List<CscSQLCellClass>();

        public override int CellCount => Cells.Count;

        public override CscSQLCell CellByIndex(int Index) => Cells[Index];

        public override CscSQLCell CellByName(string Name) => Cells.FirstOrDefault(c => string.Equals(c.NameOf(), Name, StringComparison.OrdinalIgnoreCase));
    }
}
