/*
 * Holds one doc_accum_fact row and turns it either into SQL text with parameters or into DataTable
 * rows. Each column has a backing field and a "specified" flag that its setter raises. Insert and
 * new-row mapping write every column whatever the flags say, while update parameters and
 * MapUpdateDataRow write only flagged columns. The key is private and set through SetKeyValue;
 * GetUpdateParameters includes it and GetUpdateString turns it into the where clause, so the
 * update string must be built from the list GetUpdateParameters returned. The schema methods build
 * a table whose column names match the ones the mapping methods write.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    /// <summary>
    /// A doc_accum_fact row: the totals of all sessions of one document.
    /// </summary>
    internal class DocAccumFact : IFact
    {
        /// <summary>
        /// Backing fields are written only through the property setters, which raise the matching
        /// flag. A value assigned this way is flagged even if it equals the default.
        /// </summary>
        private int _batchKey;
        private int _docKey;
        private int _msInOcr;
        private int _msInExtr;
        private int _msInClass;
        private int _keyStrokNum;
        private int _pageNum;
        private int _fieldNum;
        private bool _isConflyClassified;
        private int _classConfidencePerc;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public DocAccumFact()
        {
            // Keys default to -1 and counts, times and the flag to 0 or false. These are the
            // values an insert or MapNewDataRow writes for any column no caller set.
            Key = -1;
            IsKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            DocKey = -1;
            IsDocKeySpecified = false;
            MsInOcr = 0;
            IsMsInOcrSpecified = false;
            MsInExtr = 0;
            IsMsInExtrSpecified = false;
            MsInClass = 0;
            IsMsInClassSpecified = false;
            KeyStrokNum = 0;
            IsKeyStrokNumSpecified = false;
            PageNum = 0;
            IsPageNumSpecified = false;
            FieldNum = 0;
            IsFieldNumSpecified = false;
            IsConflyClassified = false;
            IsIsConflyClassifiedSpecified = false;
            ClassConfidencePerc = 0;
            IsClassConfidencePercSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Key is an auto-property, so assigning it raises no flag. SetKeyValue is the only outside
        /// way to set it, and GetKey is the only way to read it.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// Clearing this after SetKeyValue drops the key from GetUpdateParameters, which leaves
        /// GetUpdateString with its "1 = 2" clause.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// The flags are public and settable, so a caller can clear one after a set to keep that
        /// column out of an update while still sending its value on insert.
        /// </summary>
        public bool IsBatchKeySpecified { get; set; }
        public int BatchKey
        {
            get { return _batchKey; }
            set { _batchKey = value; IsBatchKeySpecified = true; }
        }

        public bool IsDocKeySpecified { get; set; }
        public int DocKey
        {
            get { return _docKey; }
            set { _docKey = value; IsDocKeySpecified = true; }
        }

        public bool IsMsInOcrSpecified { get; set; }
        public int MsInOcr
        {
            get { return _msInOcr; }
            set { _msInOcr = value; IsMsInOcrSpecified = true; }
        }

        public bool IsMsInExtrSpecified { get; set; }
        public int MsInExtr
        {
            get { return _msInExtr; }
            set { _msInExtr = value; IsMsInExtrSpecified = true; }
        }

        public bool IsMsInClassSpecified { get; set; }
        public int MsInClass
        {
            get { return _msInClass; }
            set { _msInClass = value; IsMsInClassSpecified = true; }
        }

        public bool IsKeyStrokNumSpecified { get; set; }
        public int KeyStrokNum
        {
            get { return _keyStrokNum; }
            set { _keyStrokNum = value; IsKeyStrokNumSpecified = true; }
        }

        public bool IsPageNumSpecified { get; set; }
        public int PageNum
        {
            get { return _pageNum; }
            set { _pageNum = value; IsPageNumSpecified = true; }
        }

        public bool IsFieldNumSpecified { get; set; }
        public int FieldNum
        {
            get { return _fieldNum; }
            set { _fieldNum = value; IsFieldNumSpecified = true; }
        }

        /// <summary>
        /// The doubled "Is" comes from forming each flag as "Is" plus the property name plus
        /// "Specified".
        /// </summary>
        public bool IsIsConflyClassifiedSpecified { get; set; }
        public bool IsConflyClassified
        {
            get { return _isConflyClassified; }
            set { _isConflyClassified = value; IsIsConflyClassifiedSpecified = true; }
        }

        public bool IsClassConfidencePercSpecified { get; set; }
        public int ClassConfidencePerc
        {
            get { return _classConfidencePerc; }
            set { _classConfidencePerc = value; IsClassConfidencePercSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Raises IsKeySpecified, which lets GetUpdateParameters emit the doc_accum_key parameter
        /// that targets the row.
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
            // Throws NotImplementedException, so callers working through IFact must not call the
            // name-column methods on this class.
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
        /// Must equal the parameter name GetUpdateParameters gives the key. GetUpdateString
        /// compares each ParameterName against this string to decide which parameter becomes the
        /// where clause.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "doc_accum_key";
        }

        public string GetTableName()
        {
            return "doc_accum_fact";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The provider builds the placeholders from paramList. The list must be the eleven
            // parameters of GetInsertParameters, in the same order as these column names.
            return "insert into doc_accum_fact (batch_key, doc_key, ms_in_ocr, ms_in_extr, ms_in_class, key_strok_num, page_num, field_num, is_confly_classified, class_confidence_perc, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Flags are ignored here. A fact whose DocKey was never set is inserted with doc_key =
            // -1.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            paramList.Add(provider.CreateParameter("doc_key", DocKey));
            paramList.Add(provider.CreateParameter("ms_in_ocr", MsInOcr));
            paramList.Add(provider.CreateParameter("ms_in_extr", MsInExtr));
            paramList.Add(provider.CreateParameter("ms_in_class", MsInClass));
            paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            paramList.Add(provider.CreateParameter("page_num", PageNum));
            paramList.Add(provider.CreateParameter("field_num", FieldNum));
            // The only bool parameter; how it is stored depends on the provider's CreateParameter.
            paramList.Add(provider.CreateParameter("is_confly_classified", IsConflyClassified));
            paramList.Add(provider.CreateParameter("class_confidence_perc", ClassConfidencePerc));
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
            if (IsBatchKeySpecified)
                paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            if (IsDocKeySpecified)
                paramList.Add(provider.CreateParameter("doc_key", DocKey));
            if (IsMsInOcrSpecified)
                paramList.Add(provider.CreateParameter("ms_in_ocr", MsInOcr));
            if (IsMsInExtrSpecified)
                paramList.Add(provider.CreateParameter("ms_in_extr", MsInExtr));
            if (IsMsInClassSpecified)
                paramList.Add(provider.CreateParameter("ms_in_class", MsInClass));
            if (IsKeyStrokNumSpecified)
                paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            if (IsPageNumSpecified)
                paramList.Add(provider.CreateParameter("page_num", PageNum));
            if (IsFieldNumSpecified)
                paramList.Add(provider.CreateParameter("field_num", FieldNum));
            if (IsIsConflyClassifiedSpecified)
                paramList.Add(provider.CreateParameter("is_confly_classified", IsConflyClassified));
            if (IsClassConfidencePercSpecified)
                paramList.Add(provider.CreateParameter("class_confidence_perc", ClassConfidencePerc));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key is appended after the data columns, so the set list holds only columns the
            // caller assigned.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("doc_accum_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Each non-key parameter is appended as "name = placeholder,"; the placeholder syntax
            // comes from the provider.
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // Worked example: with only PageNum and the key specified, the loop builds "update
                // doc_accum_fact set page_num = <ph>," and sets where to " where doc_accum_key =
                // <ph> ".
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove(c.Length - 1) drops the last character, which is the trailing comma when at
            // least one non-key column was appended. Continuing the example, the result is "update
            // doc_accum_fact set page_num = <ph> where doc_accum_key = <ph> ".
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// Returns -1 if SetKeyValue was never called.
        /// </summary>
        public int GetKey()
        {
            return Key;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // The table must already have every column named below, for example from
            // CreateTableSchema. The DataRow indexer throws ArgumentException for an unknown
            // column name.
            DataRow row = table.NewRow();
            // All columns are written whatever their flags, including the key, which is -1 if
            // unset.
            row["doc_accum_key"] = Key;
            row["batch_key"] = BatchKey;
            row["doc_key"] = DocKey;
            row["ms_in_ocr"] = MsInOcr;
            row["ms_in_extr"] = MsInExtr;
            row["ms_in_class"] = MsInClass;
            row["key_strok_num"] = KeyStrokNum;
            row["page_num"] = PageNum;
            row["field_num"] = FieldNum;
            row["is_confly_classified"] = IsConflyClassified;
            row["class_confidence_perc"] = ClassConfidencePerc;
            row["etl_job_key"] = EtlJobKey;
            // The row is added to the table here, so the caller must not add the returned row
            // again; Rows.Add throws for a row already in the table.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // Unlike GetUpdateParameters, the key is copied like any other column here rather than
            // used to find the row. The caller supplies the row to change.
            if (IsKeySpecified)
                row["doc_accum_key"] = Key;
            if (IsBatchKeySpecified)
                row["batch_key"] = BatchKey;
            if (IsDocKeySpecified)
                row["doc_key"] = DocKey;
            if (IsMsInOcrSpecified)
                row["ms_in_ocr"] = MsInOcr;
            if (IsMsInExtrSpecified)
                row["ms_in_extr"] = MsInExtr;
            if (IsMsInClassSpecified)
                row["ms_in_class"] = MsInClass;
            if (IsKeyStrokNumSpecified)
                row["key_strok_num"] = KeyStrokNum;
            if (IsPageNumSpecified)
                row["page_num"] = PageNum;
            if (IsFieldNumSpecified)
                row["field_num"] = FieldNum;
            if (IsIsConflyClassifiedSpecified)
                row["is_confly_classified"] = IsConflyClassified;
            if (IsClassConfidencePercSpecified)
                row["class_confidence_perc"] = ClassConfidencePerc;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            // Creates a fresh table named doc_accum_fact and delegates to the overload.
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // Renames the passed table and adds the twelve columns with the key first, whereas the
            // insert column list leaves the key out. Columns.Add throws DuplicateNameException if
            // the table already has one of these names.
            rv.TableName = GetTableName();
            rv.Columns.Add("doc_accum_key", typeof(int));
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("doc_key", typeof(int));
            rv.Columns.Add("ms_in_ocr", typeof(int));
            rv.Columns.Add("ms_in_extr", typeof(int));
            rv.Columns.Add("ms_in_class", typeof(int));
            rv.Columns.Add("key_strok_num", typeof(int));
            rv.Columns.Add("page_num", typeof(int));
            rv.Columns.Add("field_num", typeof(int));
            // The only bool column; all the others are int.
            rv.Columns.Add("is_confly_classified", typeof(bool));
            rv.Columns.Add("class_confidence_perc", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = CreateTableSchema();
            // Every column is made non-nullable, including doc_accum_key. Rows must supply all
            // twelve values, which MapNewDataRow does by writing defaults for unset columns.
            foreach (DataColumn column in rv.Columns)
            {
                column.AllowDBNull = false;
            }
            return rv;
        }
    }
}
