// The data layer's SQL tools (Galtarix.CEBPM.DataLayer.Implementation.SqlTools), with what the
// migration calls: table schemas whose public column fields name the columns, SELECT queries with
// an id-list filter that goes to SQL Server as a table-valued parameter (type GuidIds, one
// uniqueidentifier column ID), and a reader of the result by column.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.SqlServer.Server;

namespace Galtarix.CEBPM.DataLayer.Implementation.SqlTools
{
    public abstract class ColumnSchema
    {
        /// <summary>
        /// Set only by DbTable.Columns from the schema field's name, so it stays null on a column
        /// object that was not reached through Columns.
        /// </summary>
        public string Name { get; internal set; }

        /// <summary>
        /// Copied from DbTable.TableName when the schema is first built.
        /// </summary>
        public string TableName { get; internal set; }

        /// <summary>
        /// The largest length of a text column.
        /// </summary>
        public int Size { get; set; }

        /// <summary>
        /// A filter on this column: its value is one of the ids bound to the parameter.
        /// </summary>
        public Condition In(QueryParameter parameter) => new Condition("[" + Name + "] IN (SELECT ID FROM @" + parameter.Name + ")");
    }

    /// <summary>
    /// These subclasses add no members; the class a field is declared with only marks the column's
    /// SQL type, and the caller still picks the matching QueryDataReader method.
    /// </summary>
    public class UniqueIdColumn : ColumnSchema { }
    public class IntColumn : ColumnSchema { }
    public class BigIntColumn : ColumnSchema { }
    public class StringColumn : ColumnSchema
    {
        /// <summary>
        /// Leaves Size at 0.
        /// </summary>
        public StringColumn() { }

        public StringColumn(int size)
        {
            Size = size;
        }
    }

    /// <summary>
    /// Read with QueryDataReader.ReadFixedString, which trims the trailing spaces a fixed-width
    /// column is padded with.
    /// </summary>
    public class FixedStringColumn : StringColumn
    {
        public FixedStringColumn(int size) : base(size) { }
    }
    public class BitColumn : ColumnSchema { }
    public class FloatColumn : ColumnSchema { }
    public class DateTimeColumn : ColumnSchema { }
    public class VarBinaryColumn : ColumnSchema { }

    /// <summary>
    /// Holds a finished WHERE fragment; the constructor is internal, so code outside this assembly
    /// gets conditions only from ColumnSchema.In.
    /// </summary>
    public sealed class Condition
    {
        internal Condition(string sql)
        {
            Sql = sql;
        }

        public string Sql { get; }
    }

    /// <summary>
    /// A table: its name is the class name without "Table", its columns the public fields of the
    /// schema class, named as the fields, in their order.
    /// </summary>
    public abstract class DbTable<TTable, TSchema> where TSchema : new()
    {
        /// <summary>
        /// A static field of a generic class exists once per (TTable, TSchema) pair, so each table
        /// caches its own schema instance.
        /// </summary>
        private static TSchema _columns;

        /// <summary>
        /// Drops the last 5 characters, the length of "Table": FolderTable gives "Folder", while a
        /// class named Folders stays "Folders".
        /// </summary>
        public static string TableName => typeof(TTable).Name.EndsWith("Table") ? typeof(TTable).Name.Substring(0, typeof(TTable).Name.Length - 5) : typeof(TTable).Name;

        public static TSchema Columns
        {
            get
            {
                // Built on first use; TSchema's constructor or field initializers must create
                // every column object, because a null field makes the cast value null and the Name
                // assignment throws.
                if (_columns == null)
                {
                    var columns = new TSchema();
                    // Only public instance fields whose type derives from ColumnSchema count;
                    // properties and other fields are ignored.
                    foreach (FieldInfo member in typeof(TSchema).GetFields(BindingFlags.Public | BindingFlags.Instance).Where(f => typeof(ColumnSchema).IsAssignableFrom(f.FieldType)))
                    {
                        var column = (ColumnSchema)member.GetValue(columns);
                        // The field name is the SQL column name, so renaming a field changes the
                        // column the queries name.
                        column.Name = member.Name;
                        column.TableName = TableName;
                    }
                    // Published only after every column has its names, so a later reader of
                    // _columns never sees unnamed columns.
                    _columns = columns;
                }
                return _columns;
            }
        }

        /// <summary>
        /// Reflects over the fields again on each call but takes their values from the cached
        /// Columns instance, so it yields the same named objects; it is internal, which is why
        /// SelectQuery fetches it with BindingFlags.NonPublic.
        /// </summary>
        internal static IEnumerable<ColumnSchema> AllColumns =>
            typeof(TSchema).GetFields(BindingFlags.Public | BindingFlags.Instance).Where(f => typeof(ColumnSchema).IsAssignableFrom(f.FieldType)).Select(f => (ColumnSchema)f.GetValue(Columns));
    }

    /// <summary>
    /// The query parameters p1, p2, ... that a query's filters name.
    /// </summary>
    public static class _
    {
        /// <summary>
        /// QueryParameter does not override equality, so QueryParameters matches these exact
        /// instances: the parameter passed to In and the one passed to Add must be the same static
        /// field.
        /// </summary>
        public static readonly QueryParameter p1 = new QueryParameter("p1");
        public static readonly QueryParameter p2 = new QueryParameter("p2");
    }

    public sealed class QueryParameter
    {
        /// <summary>
        /// Internal, so callers outside this assembly can only use the instances of _.
        /// </summary>
        internal QueryParameter(string name)
        {
            Name = name;
        }

        public string Name { get; }
    }

    public sealed class QueryParameters
    {
        /// <summary>
        /// One id list per parameter, each sent as its own table-valued parameter.
        /// </summary>
        internal Dictionary<QueryParameter, IEnumerable<Guid>> Values { get; } = new Dictionary<QueryParameter, IEnumerable<Guid>>();

        public QueryParameters Add(QueryParameter parameter, IEnumerable<Guid> ids)
        {
            // The indexer replaces an earlier list for the same parameter instead of throwing.
            Values[parameter] = ids;
            return this;
        }
    }

    public sealed class SelectQuery
    {
        private static readonly SqlMetaData GuidId = new SqlMetaData("ID", SqlDbType.UniqueIdentifier);
        private readonly string _table;
        private readonly ColumnSchema[] _columns;
        /// <summary>
        /// Only one condition is kept: calling Where twice keeps the last one.
        /// </summary>
        private Condition _where;
        private bool _noLock;

        private SelectQuery(string table, IEnumerable<ColumnSchema> columns)
        {
            _table = table;
            // The column list is fixed when the query is built.
            _columns = columns.ToArray();
        }

        /// <summary>
        /// Takes every schema column of TTable's DbTable base, named through Columns.
        /// </summary>
        public static SelectQuery SelectAllColumns<TTable>() => new SelectQuery(TableNameOf<TTable>(), ColumnsOf<TTable>());

        /// <summary>
        /// Selects only the given columns; the table name still comes from TTable.
        /// </summary>
        public static SelectQuery SelectColumns<TTable>(ColumnSchema[] columns) => new SelectQuery(TableNameOf<TTable>(), columns);

        public SelectQuery Where(Func<Condition> condition)
        {
            // The delegate runs at once, not when the SQL is built.
            _where = condition();
            return this;
        }

        /// <summary>
        /// Reads without shared locks (rows of transactions not yet committed are seen).
        /// </summary>
        public SelectQuery WithNoLock()
        {
            _noLock = true;
            return this;
        }

        public string Sql => "SELECT " + string.Join(", ", _columns.Select(c => "[" + c.Name + "]")) + " FROM [" + _table + "]"
            + (_noLock ? " WITH (NOLOCK)" : string.Empty) + (_where == null ? string.Empty : " WHERE " + _where.Sql);

        /// <summary>
        /// Returns a new empty set on each call; nothing links it to this query until it is passed
        /// to ExecuteReaderAsync.
        /// </summary>
        public QueryParameters PrepareParameters() => new QueryParameters();

        /// <summary>
        /// Runs the query on the command that createCommand makes of its SQL, each id list going as
        /// a GuidIds table-valued parameter.
        /// </summary>
        public async Task<QueryDataReader> ExecuteReaderAsync(Func<string, SqlCommand> createCommand, QueryParameters parameters, CancellationToken token)
        {
            // The caller's factory supplies the connection, transaction and timeout; this method
            // only adds parameters.
            SqlCommand command = createCommand(Sql);
            foreach (KeyValuePair<QueryParameter, IEnumerable<Guid>> parameter in parameters.Values)
            {
                // The "@" + Name here must match the name the condition wrote into the SQL.
                SqlParameter sqlParameter = command.Parameters.Add("@" + parameter.Key.Name, SqlDbType.Structured);
                sqlParameter.TypeName = "GuidIds";
                // Records is lazy, so the SqlDataRecords are built while the command sends the
                // parameter.
                sqlParameter.Value = Records(parameter.Value);
            }
            // The returned reader wraps the open data reader, and disposing it closes that reader.
            return new QueryDataReader(await command.ExecuteReaderAsync(token));
        }

        public QueryDataReader ExecuteReader(Func<string, SqlCommand> createCommand, QueryParameters parameters) =>
            ExecuteReaderAsync(createCommand, parameters, CancellationToken.None).GetAwaiter().GetResult();

        /// <summary>
        /// Makes one SqlDataRecord per id, all sharing the GuidId metadata.
        /// </summary>
        private static IEnumerable<SqlDataRecord> Records(IEnumerable<Guid> ids)
        {
            foreach (Guid id in ids)
            {
                var record = new SqlDataRecord(GuidId);
                record.SetGuid(0, id);
                yield return record;
            }
        }

        /// <summary>
        /// The table name is a static property of TTable's DbTable base, so reflection on that
        /// closed base type reads it.
        /// </summary>
        private static string TableNameOf<TTable>() => (string)FindBase<TTable>().GetProperty("TableName").GetValue(null);

        private static IEnumerable<ColumnSchema> ColumnsOf<TTable>() => (IEnumerable<ColumnSchema>)FindBase<TTable>().GetProperty("AllColumns", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);

        /// <summary>
        /// Walks base types up to the closed DbTable&lt;,&gt;; a TTable without that base runs up
        /// to object, whose null BaseType then throws.
        /// </summary>
        private static Type FindBase<TTable>()
        {
            Type type = typeof(TTable);
            while (!(type.IsGenericType && type.GetGenericTypeDefinition() == typeof(DbTable<,>)))
                type = type.BaseType;
            return type;
        }
    }

    /// <summary>
    /// Reads the rows of a query by column; a NULL reads as the type's default (or null).
    /// </summary>
    public sealed class QueryDataReader : IDisposable
    {
        /// <summary>
        /// Owned: Dispose disposes it.
        /// </summary>
        private readonly DbDataReader _reader;

        public QueryDataReader(DbDataReader reader)
        {
            _reader = reader;
        }

        public Task<bool> NextRecordAsync(CancellationToken token) => _reader.ReadAsync(token);

        public bool NextRecord() => _reader.Read();

        /// <summary>
        /// A NULL reads as Guid.Empty.
        /// </summary>
        public Guid ReadGuid(ColumnSchema column) => ReadNullableGuid(column) ?? Guid.Empty;

        public Guid? ReadNullableGuid(ColumnSchema column) => Value(column, i => (Guid?)_reader.GetGuid(i));

        /// <summary>
        /// The "N" format is 32 hex digits without hyphens, then upper-cased; a NULL gives null.
        /// </summary>
        public string ReadGuidAsString(ColumnSchema column) => ReadNullableGuid(column)?.ToString("N").ToUpperInvariant();

        /// <summary>
        /// Convert.ToInt32 accepts any numeric column type, such as tinyint or bigint; a value
        /// outside the int range throws OverflowException.
        /// </summary>
        public int ReadInt(ColumnSchema column) => Value(column, i => Convert.ToInt32(_reader.GetValue(i)));

        public long ReadLong(ColumnSchema column) => Value(column, i => Convert.ToInt64(_reader.GetValue(i)));

        public string ReadString(ColumnSchema column) => Value(column, i => _reader.GetString(i));

        /// <summary>
        /// Removes padding, e.g. "AB   " becomes "AB"; a NULL stays null.
        /// </summary>
        public string ReadFixedString(ColumnSchema column) => ReadString(column)?.TrimEnd();

        /// <summary>
        /// A NULL gives defaultValue, not always false.
        /// </summary>
        public bool ReadBoolean(ColumnSchema column, bool defaultValue = false) => Value(column, i => _reader.GetBoolean(i), defaultValue);

        /// <summary>
        /// A NULL reads as 0.
        /// </summary>
        public double ReadDouble(ColumnSchema column) => ReadOptionalDouble(column) ?? 0;

        public double? ReadOptionalDouble(ColumnSchema column) => Value(column, i => (double?)Convert.ToDouble(_reader.GetValue(i)));

        public DateTime? ReadDateTime(ColumnSchema column) => Value(column, i => (DateTime?)_reader.GetDateTime(i));

        public byte[] ReadByteArray(ColumnSchema column) => Value(column, i => (byte[])_reader.GetValue(i));

        public void Dispose() => _reader.Dispose();

        /// <summary>
        /// Looks the column up by name on each call, so a name missing from the result makes
        /// GetOrdinal throw; the IsDBNull check runs first, so the typed getters never see a
        /// database NULL.
        /// </summary>
        private T Value<T>(ColumnSchema column, Func<int, T> read, T defaultValue = default(T))
        {
            int ordinal = _reader.GetOrdinal(column.Name);
            return _reader.IsDBNull(ordinal) ? defaultValue : read(ordinal);
        }
    }
}
