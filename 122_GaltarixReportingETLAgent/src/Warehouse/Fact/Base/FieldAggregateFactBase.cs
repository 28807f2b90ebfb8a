/*
 * Holds one field_aggregate_fact row in memory and turns it into SQL text, provider parameters or
 * DataTable rows. Each column property stores its value and raises a matching Is...Specified flag.
 * The constructor assigns defaults and then lowers every flag, so a fresh instance has nothing
 * marked. The update paths read these flags, so only marked columns are sent or copied, while
 * inserts send all sixteen non-key columns whatever their flags. Callers pair GetInsertParameters
 * with GetInsertString and GetUpdateParameters with GetUpdateString, and build tables with
 * CreateTableSchema before calling MapNewDataRow or MapUpdateDataRow.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
    /// <summary>
    /// A field_aggregate_fact row: the recognition and validation counts of one field per batch and
    /// group value, summed over the exported documents.
    /// </summary>
    internal abstract class FieldAggregateFactBase : IFact
    {
        /// <summary>
        /// Backing fields for the sixteen column properties below. Each is written only through its
        /// property, whose setter also raises the matching specified flag.
        /// </summary>
        private int _fieldKey;
        private int _batchKey;
        private int _groupValueKey;
        private int _totalDocsNum;
        private int _totalPagesNum;
        private int _totalFieldsNum;
        private int _validCorrFieldNum;
        private int _validIncorrFieldNum;
        private int _invalidCorrFieldNum;
        private int _invalidIncorrFieldNum;
        private int _totalCharsNum;
        private int _confCorrCharsNum;
        private int _confIncorrCharsNum;
        private int _unconfCorrCharsNum;
        private int _unconfIncorrCharsNum;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public FieldAggregateFactBase()
        {
            // Key is an auto-property with no flag logic, so its flag is set directly. GetKey and
            // MapNewDataRow report -1 until SetKeyValue runs.
            Key = -1;
            IsKeySpecified = false;
            // Each assignment from here goes through a setter that raises the flag, so the next
            // line lowers it again. Dropping that second line would make GetUpdateParameters send
            // the default on every update. Keys default to -1 and counts to 0.
            FieldKey = -1;
            IsFieldKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            GroupValueKey = -1;
            IsGroupValueKeySpecified = false;
            TotalDocsNum = 0;
            IsTotalDocsNumSpecified = false;
            TotalPagesNum = 0;
            IsTotalPagesNumSpecified = false;
            TotalFieldsNum = 0;
            IsTotalFieldsNumSpecified = false;
            ValidCorrFieldNum = 0;
            IsValidCorrFieldNumSpecified = false;
            ValidIncorrFieldNum = 0;
            IsValidIncorrFieldNumSpecified = false;
            InvalidCorrFieldNum = 0;
            IsInvalidCorrFieldNumSpecified = false;
            InvalidIncorrFieldNum = 0;
            IsInvalidIncorrFieldNumSpecified = false;
            TotalCharsNum = 0;
            IsTotalCharsNumSpecified = false;
            ConfCorrCharsNum = 0;
            IsConfCorrCharsNumSpecified = false;
            ConfIncorrCharsNum = 0;
            IsConfIncorrCharsNumSpecified = false;
            UnconfCorrCharsNum = 0;
            IsUnconfCorrCharsNumSpecified = false;
            UnconfIncorrCharsNum = 0;
            IsUnconfIncorrCharsNumSpecified = false;
            // EtlJobKey takes the keys' -1 default, not the counts' 0.
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so outside code reads it only through GetKey and writes it only through
        /// SetKeyValue.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// The flag has a public setter, so a caller can lower it to keep the key out of
        /// GetUpdateParameters and MapUpdateDataRow while Key keeps its value.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Every setter below marks its column even when the new value equals the default.
        /// Assigning 0 to a count therefore still makes an update write 0.
        /// </summary>
        public bool IsFieldKeySpecified { get; set; }
        public int FieldKey
        {
            get { return _fieldKey; }
            set { _fieldKey = value; IsFieldKeySpecified = true; }
        }

        public bool IsBatchKeySpecified { get; set; }
        public int BatchKey
        {
            get { return _batchKey; }
            set { _batchKey = value; IsBatchKeySpecified = true; }
        }

        public bool IsGroupValueKeySpecified { get; set; }
        public int GroupValueKey
        {
            get { return _groupValueKey; }
            set { _groupValueKey = value; IsGroupValueKeySpecified = true; }
        }

        public bool IsTotalDocsNumSpecified { get; set; }
        /// <summary>
        /// The totals follow the same pattern, and no setter checks the range. A negative count
        /// passes unchanged into the parameters and the rows.
        /// </summary>
        public int TotalDocsNum
        {
            get { return _totalDocsNum; }
            set { _totalDocsNum = value; IsTotalDocsNumSpecified = true; }
        }

        public bool IsTotalPagesNumSpecified { get; set; }
        public int TotalPagesNum
        {
            get { return _totalPagesNum; }
            set { _totalPagesNum = value; IsTotalPagesNumSpecified = true; }
        }

        public bool IsTotalFieldsNumSpecified { get; set; }
        public int TotalFieldsNum
        {
            get { return _totalFieldsNum; }
            set { _totalFieldsNum = value; IsTotalFieldsNumSpecified = true; }
        }

        /// <summary>
        /// Nothing in this type ties the four ..._field_num counts to TotalFieldsNum or the four
        /// ..._chars_num counts to TotalCharsNum. Each is stored exactly as given.
        /// </summary>
        public bool IsValidCorrFieldNumSpecified { get; set; }
        public int ValidCorrFieldNum
        {
            get { return _validCorrFieldNum; }
            set { _validCorrFieldNum = value; IsValidCorrFieldNumSpecified = true; }
        }

        public bool IsValidIncorrFieldNumSpecified { get; set; }
        public int ValidIncorrFieldNum
        {
            get { return _validIncorrFieldNum; }
            set { _validIncorrFieldNum = value; IsValidIncorrFieldNumSpecified = true; }
        }

        public bool IsInvalidCorrFieldNumSpecified { get; set; }
        public int InvalidCorrFieldNum
        {
            get { return _invalidCorrFieldNum; }
            set { _invalidCorrFieldNum = value; IsInvalidCorrFieldNumSpecified = true; }
        }

        public bool IsInvalidIncorrFieldNumSpecified { get; set; }
        public int InvalidIncorrFieldNum
        {
            get { return _invalidIncorrFieldNum; }
            set { _invalidIncorrFieldNum = value; IsInvalidIncorrFieldNumSpecified = true; }
        }

        public bool IsTotalCharsNumSpecified { get; set; }
        public int TotalCharsNum
        {
            get { return _totalCharsNum; }
            set { _totalCharsNum = value; IsTotalCharsNumSpecified = true; }
        }

        public bool IsConfCorrCharsNumSpecified { get; set; }
        public int ConfCorrCharsNum
        {
            get { return _confCorrCharsNum; }
            set { _confCorrCharsNum = value; IsConfCorrCharsNumSpecified = true; }
        }

        public bool IsConfIncorrCharsNumSpecified { get; set; }
        public int ConfIncorrCharsNum
        {
            get { return _confIncorrCharsNum; }
            set { _confIncorrCharsNum = value; IsConfIncorrCharsNumSpecified = true; }
        }

        public bool IsUnconfCorrCharsNumSpecified { get; set; }
        public int UnconfCorrCharsNum
        {
            get { return _unconfCorrCharsNum; }
            set { _unconfCorrCharsNum = value; IsUnconfCorrCharsNumSpecified = true; }
        }

        public bool IsUnconfIncorrCharsNumSpecified { get; set; }
        public int UnconfIncorrCharsNum
        {
            get { return _unconfIncorrCharsNum; }
            set { _unconfIncorrCharsNum = value; IsUnconfIncorrCharsNumSpecified = true; }
        }

        /// <summary>
        /// EtlJobKey is the last column of the insert list and the last non-key update parameter.
        /// </summary>
        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Raising IsKeySpecified is what lets GetUpdateParameters append the key parameter and
        /// lets GetUpdateString build a where clause that can match a row.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        /// <summary>
        /// A fact row has no name column.
        /// </summary>
        public string GetNameColumnValue()
        {
            // All three name-column methods throw NotImplementedException, so code that finds or
            // sets rows by name cannot be used with this type.
            throw new NotImplementedException();
        }

        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }


        /// <summary>
        /// GetUpdateString compares each parameter name with this exact string. It must therefore
        /// match the key parameter's name in GetUpdateParameters and the first column of
        /// CreateTableSchema.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "field_aggregate_key";
        }

        /// <summary>
        /// Used by GetUpdateString and as the DataTable name. The insert text spells the table name
        /// out on its own, so renaming the table means changing both.
        /// </summary>
        public string GetTableName()
        {
            return "field_aggregate_fact";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The provider builds the values list from paramList. With the sixteen parameters of
            // GetInsertParameters, the sixteen columns named here pair up one to one.
            return "insert into field_aggregate_fact (field_key, batch_key, group_value_key, total_docs_num, total_pages_num, total_fields_num, valid_corr_field_num, valid_incorr_field_num, invalid_corr_field_num, invalid_incorr_field_num, total_chars_num, conf_corr_chars_num, conf_incorr_chars_num, unconf_corr_chars_num, unconf_incorr_chars_num, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Every column is sent whatever its flag says, so a column never assigned is inserted
            // with its constructor default. The key is not among these parameters.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("field_key", FieldKey));
            paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            paramList.Add(provider.CreateParameter("group_value_key", GroupValueKey));
            paramList.Add(provider.CreateParameter("total_docs_num", TotalDocsNum));
            paramList.Add(provider.CreateParameter("total_pages_num", TotalPagesNum));
            paramList.Add(provider.CreateParameter("total_fields_num", TotalFieldsNum));
            paramList.Add(provider.CreateParameter("valid_corr_field_num", ValidCorrFieldNum));
            paramList.Add(provider.CreateParameter("valid_incorr_field_num", ValidIncorrFieldNum));
            paramList.Add(provider.CreateParameter("invalid_corr_field_num", InvalidCorrFieldNum));
            paramList.Add(provider.CreateParameter("invalid_incorr_field_num", InvalidIncorrFieldNum));
            paramList.Add(provider.CreateParameter("total_chars_num", TotalCharsNum));
            paramList.Add(provider.CreateParameter("conf_corr_chars_num", ConfCorrCharsNum));
            paramList.Add(provider.CreateParameter("conf_incorr_chars_num", ConfIncorrCharsNum));
            paramList.Add(provider.CreateParameter("unconf_corr_chars_num", UnconfCorrCharsNum));
            paramList.Add(provider.CreateParameter("unconf_incorr_chars_num", UnconfIncorrCharsNum));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            // Parameters come out in column order, and any column whose flag is down is skipped.
            // For example, after TotalDocsNum = 4 and SetKeyValue(7) on a fresh instance, the
            // array holds total_docs_num (4) and then field_aggregate_key (7).
            if (IsFieldKeySpecified)
                paramList.Add(provider.CreateParameter("field_key", FieldKey));
            if (IsBatchKeySpecified)
                paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            if (IsGroupValueKeySpecified)
                paramList.Add(provider.CreateParameter("group_value_key", GroupValueKey));
            if (IsTotalDocsNumSpecified)
                paramList.Add(provider.CreateParameter("total_docs_num", TotalDocsNum));
            if (IsTotalPagesNumSpecified)
                paramList.Add(provider.CreateParameter("total_pages_num", TotalPagesNum));
            if (IsTotalFieldsNumSpecified)
                paramList.Add(provider.CreateParameter("total_fields_num", TotalFieldsNum));
            if (IsValidCorrFieldNumSpecified)
                paramList.Add(provider.CreateParameter("valid_corr_field_num", ValidCorrFieldNum));
            if (IsValidIncorrFieldNumSpecified)
                paramList.Add(provider.CreateParameter("valid_incorr_field_num", ValidIncorrFieldNum));
            if (IsInvalidCorrFieldNumSpecified)
                paramList.Add(provider.CreateParameter("invalid_corr_field_num", InvalidCorrFieldNum));
            if (IsInvalidIncorrFieldNumSpecified)
                paramList.Add(provider.CreateParameter("invalid_incorr_field_num", InvalidIncorrFieldNum));
            if (IsTotalCharsNumSpecified)
                paramList.Add(provider.CreateParameter("total_chars_num", TotalCharsNum));
            if (IsConfCorrCharsNumSpecified)
                paramList.Add(provider.CreateParameter("conf_corr_chars_num", ConfCorrCharsNum));
            if (IsConfIncorrCharsNumSpecified)
                paramList.Add(provider.CreateParameter("conf_incorr_chars_num", ConfIncorrCharsNum));
            if (IsUnconfCorrCharsNumSpecified)
                paramList.Add(provider.CreateParameter("unconf_corr_chars_num", UnconfCorrCharsNum));
            if (IsUnconfIncorrCharsNumSpecified)
                paramList.Add(provider.CreateParameter("unconf_incorr_chars_num", UnconfIncorrCharsNum));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key is appended last, but GetUpdateString finds it by name, so its position does
            // not matter there.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("field_aggregate_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Worked example for total_docs_num and field_aggregate_key: the builder ends as
            // "update field_aggregate_fact set total_docs_num = P," and the where clause becomes "
            // where field_aggregate_key = P ". Here P is the provider's placeholder for that name.
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // The comparison is exact and case-sensitive. Any parameter with another name
                // becomes a set assignment, and if two key-named parameters appear, the later one
                // sets the where clause.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove cuts the final character, which is the comma after the last assignment,
            // before the where clause is appended.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        public int GetKey()
        {
            return Key;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // NewRow takes its columns from the table, so the table needs every column named
            // below, as CreateTableSchema builds it. A missing name makes the row indexer throw.
            DataRow row = table.NewRow();
            // All columns are written whatever their flags, so the key is -1 here unless
            // SetKeyValue ran.
            row["field_aggregate_key"] = Key;
            row["field_key"] = FieldKey;
            row["batch_key"] = BatchKey;
            row["group_value_key"] = GroupValueKey;
            row["total_docs_num"] = TotalDocsNum;
            row["total_pages_num"] = TotalPagesNum;
            row["total_fields_num"] = TotalFieldsNum;
            row["valid_corr_field_num"] = ValidCorrFieldNum;
            row["valid_incorr_field_num"] = ValidIncorrFieldNum;
            row["invalid_corr_field_num"] = InvalidCorrFieldNum;
            row["invalid_incorr_field_num"] = InvalidIncorrFieldNum;
            row["total_chars_num"] = TotalCharsNum;
            row["conf_corr_chars_num"] = ConfCorrCharsNum;
            row["conf_incorr_chars_num"] = ConfIncorrCharsNum;
            row["unconf_corr_chars_num"] = UnconfCorrCharsNum;
            row["unconf_incorr_chars_num"] = UnconfIncorrCharsNum;
            row["etl_job_key"] = EtlJobKey;
            // The row is attached before it is returned, and adding it to the same table again
            // throws.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // Unlike GetUpdateParameters, this writes a flagged key as an ordinary column value,
            // so it overwrites the key already in the row.
            if (IsKeySpecified)
                row["field_aggregate_key"] = Key;
            if (IsFieldKeySpecified)
                row["field_key"] = FieldKey;
            if (IsBatchKeySpecified)
                row["batch_key"] = BatchKey;
            if (IsGroupValueKeySpecified)
                row["group_value_key"] = GroupValueKey;
            if (IsTotalDocsNumSpecified)
                row["total_docs_num"] = TotalDocsNum;
            if (IsTotalPagesNumSpecified)
                row["total_pages_num"] = TotalPagesNum;
            if (IsTotalFieldsNumSpecified)
                row["total_fields_num"] = TotalFieldsNum;
            if (IsValidCorrFieldNumSpecified)
                row["valid_corr_field_num"] = ValidCorrFieldNum;
            if (IsValidIncorrFieldNumSpecified)
                row["valid_incorr_field_num"] = ValidIncorrFieldNum;
            if (IsInvalidCorrFieldNumSpecified)
                row["invalid_corr_field_num"] = InvalidCorrFieldNum;
            if (IsInvalidIncorrFieldNumSpecified)
                row["invalid_incorr_field_num"] = InvalidIncorrFieldNum;
            if (IsTotalCharsNumSpecified)
                row["total_chars_num"] = TotalCharsNum;
            if (IsConfCorrCharsNumSpecified)
                row["conf_corr_chars_num"] = ConfCorrCharsNum;
            if (IsConfIncorrCharsNumSpecified)
                row["conf_incorr_chars_num"] = ConfIncorrCharsNum;
            if (IsUnconfCorrCharsNumSpecified)
                row["unconf_corr_chars_num"] = UnconfCorrCharsNum;
            if (IsUnconfIncorrCharsNumSpecified)
                row["unconf_incorr_chars_num"] = UnconfIncorrCharsNum;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            // Delegates to the overload with a new table named from GetTableName.
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // The passed table is renamed and gets seventeen int columns appended, the key first.
            // Columns.Add throws if the table already holds any of these names.
            rv.TableName = GetTableName();
            rv.Columns.Add("field_aggregate_key", typeof(int));
            rv.Columns.Add("field_key", typeof(int));
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("group_value_key", typeof(int));
            rv.Columns.Add("total_docs_num", typeof(int));
            rv.Columns.Add("total_pages_num", typeof(int));
            rv.Columns.Add("total_fields_num", typeof(int));
            rv.Columns.Add("valid_corr_field_num", typeof(int));
            rv.Columns.Add("valid_incorr_field_num", typeof(int));
            rv.Columns.Add("invalid_corr_field_num", typeof(int));
            rv.Columns.Add("invalid_incorr_field_num", typeof(int));
            rv.Columns.Add("total_chars_num", typeof(int));
            rv.Columns.Add("conf_corr_chars_num", typeof(int));
            rv.Columns.Add("conf_incorr_chars_num", typeof(int));
            rv.Columns.Add("unconf_corr_chars_num", typeof(int));
            rv.Columns.Add("unconf_incorr_chars_num", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            // Each column of the plain schema is then set to refuse DBNull. MapNewDataRow writes
            // an int into every column, so its rows meet this rule.
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                column.AllowDBNull = false;
            }
            return rv;
        }
    }
}
