using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Linq;
using System.Text;

namespace Galtarix.Transformation.SQLite
{
    /// <summary>
    /// Writes many DataRows into one table with compound INSERT statements,
    /// starting a new statement whenever the MAX_INSERT row count is reached.
    /// </summary>
    internal class SqlCompoundInsert
    {
        /// <summary>
        /// Each flushed statement holds MAX_INSERT + 1 tuples, because the row that meets the limit
        /// is appended before the flush. With 1000 rows this gives statements of 401, 401 and 198
        /// rows.
        /// </summary>
        private const int MAX_INSERT = 400;

        const string INSERT_STATEMENT = "INSERT INTO {0} {1} VALUES {2};";

        readonly SQLiteConnection _connection;

        readonly SQLiteTransaction _tsc;

        readonly string _tableName;

        readonly IEnumerable<string> _sqlColumnNames;

        readonly IEnumerable<string> _rowColumnNames;

        /// <summary>
        /// sqlColumnNames and rowColumnNames are matched by position, so both must list the same
        /// number of columns in the same order.
        /// </summary>
        public SqlCompoundInsert(
            string tableName,
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<string> sqlColumnNames,
            IEnumerable<string> rowColumnNames)
        {
            _connection = connection;
            _tsc = tsc;
            _tableName = tableName;
            _sqlColumnNames = sqlColumnNames;
            _rowColumnNames = rowColumnNames;
        }

        /// <summary>
        /// rowsToInsert must not be empty, because Last() throws on an empty list. Every statement
        /// runs on the given connection and transaction.
        /// </summary>
        public void MultiInsert(IList<DataRow> rowsToInsert)
        {
            using (var command = new SQLiteCommand(string.Empty, _connection, _tsc))
            {
                // Temporary StringBuilder for building the INSERT values tuples
                var insertQueryBuilder = new StringBuilder();
                // The last row - we need to stop putting a comma after
                var lastRow = rowsToInsert.Last();
                var nrows = 0;
                string command_text;

                foreach (DataRow row in rowsToInsert)
                {
                    BuildValuesTuple(insertQueryBuilder, row);

                    // This row's tuple is already in the builder, so the flush includes it. No
                    // trailing comma is added before flushing.
                    if (nrows >= MAX_INSERT)
                    {
                        // Write the accumulated values per the above MAX_INSERT limitation
                        command_text = string.Format(INSERT_STATEMENT, _tableName, BuildColumnNameTuple(), insertQueryBuilder);
                        command.CommandText = command_text;
                        command.ExecuteNonQuery();
                        // start accumulating the next batch of rows starting afresh
                        insertQueryBuilder.Clear();
                        nrows = 0;
                    }
                    else
                    {
                        // Check to see if we need additional INSERT VALUES clauses
                        if (lastRow != row)
                        {
                            insertQueryBuilder.Append(", ");
                        }
                        nrows++;
                    }
                }

                // Sends the remainder. nrows is zero here only when the last row closed a batch,
                // so an empty VALUES list is never sent.
                if (nrows > 0)
                {
                    command_text = string.Format(
                        INSERT_STATEMENT,
                        _tableName,
                        BuildColumnNameTuple(),
                        insertQueryBuilder);
                    command.CommandText = command_text;
                    command.ExecuteNonQuery();
                }

                // Rows are marked Unchanged only once every statement that carries them has run.
                foreach (DataRow row in rowsToInsert)
                {
                    row.AcceptChanges();
                }
            }
        }

        private void BuildValuesTuple(StringBuilder insertQueryBuilder, DataRow row)
        {
            var sqlValuesBuilder = new StringBuilder("(");

            foreach (string rowColumnName in _rowColumnNames)
            {
                sqlValuesBuilder.Append('@');
                sqlValuesBuilder.Append(rowColumnName);
                if (!_rowColumnNames.Last().Equals(rowColumnName))
                {
                    sqlValuesBuilder.Append(", ");
                }
            }
            sqlValuesBuilder.Append(')');

            using (var insertCommand = new SQLiteCommand())
            {
                insertCommand.CommandType = CommandType.Text;
                insertCommand.CommandText = sqlValuesBuilder.ToString();

                foreach (string rowColumnName in _rowColumnNames)
                {
                    insertCommand.Parameters.AddWithValue($"@{rowColumnName}", row[rowColumnName]);
                }

                insertQueryBuilder.Append(ConvertCommandParamatersToLiteralValues(insertCommand));
            }
        }

        /// <summary>
        /// Uses the SQL column names, which differ from the DataRow column names used for the
        /// values.
        /// </summary>
        private string BuildColumnNameTuple()
        {
            var sqlColumnBuilder = new StringBuilder();
            sqlColumnBuilder.Append('(');
            foreach (string sqlColumnName in _sqlColumnNames)
            {
                sqlColumnBuilder.Append(sqlColumnName);
                if (!_sqlColumnNames.Last().Equals(sqlColumnName))
                {
                    sqlColumnBuilder.Append(", ");
                }
            }
            sqlColumnBuilder.Append(')');
            return sqlColumnBuilder.ToString();
        }

        /// <summary>
        /// Text values are quoted with embedded single quotes doubled, so O'Brien becomes
        /// 'O''Brien'. Booleans become 1 or 0, byte arrays a blob literal such as X'001BFF', Int64
        /// values are written bare, and a null value as NULL.
        /// </summary>
        private static string ConvertCommandParamatersToLiteralValues(SQLiteCommand cmd)
        {
            string cmdText = cmd.CommandText;
            // Each name is replaced once, after the values already written, so a text value that
            // holds a later parameter's name stays as it is.
            int position = 0;
            foreach (SQLiteParameter parameter in cmd.Parameters)
            {
                string literal;
                switch (parameter.DbType)
                {
                    case DbType.Binary:
                        literal = string.Format("X'{0}'", BitConverter.ToString((byte[])parameter.Value).Replace("-", string.Empty));
                        break;
                    case DbType.Boolean:
                        literal = string.Format("{0}", ((bool)parameter.Value? 1 : 0));
                        break;
                    case DbType.Int64:
                        literal = string.Format("{0}", parameter.Value);
                        break;
                    default:
                        literal = parameter.Value == DBNull.Value ? "NULL" : string.Format("'{0}'", parameter.Value.ToString().Replace("'", "''"));
                        break;
                }
                position = cmdText.IndexOf(parameter.ParameterName, position, StringComparison.Ordinal);
                cmdText = cmdText.Remove(position, parameter.ParameterName.Length).Insert(position, literal);
                position += literal.Length;
            }
            return cmdText;
        }
    }
}
