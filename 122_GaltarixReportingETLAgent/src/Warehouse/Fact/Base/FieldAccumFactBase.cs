/*
 * Holds one row of field_accum_fact and records, per column, whether that column was assigned
 * since construction. Each property setter stores the value and raises a matching Is...Specified
 * flag. Inserts ignore the flags and write every column, constructor defaults included. Updates
 * and DataRow patches write only flagged columns. For an update, the caller sets the wanted
 * properties and calls SetKeyValue, then passes the array from GetUpdateParameters into
 * GetUpdateString so both use the same column set and order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
    /// <summary>
    /// The IFact implementation for field_accum_fact. It supplies table and key names, SQL text
    /// with provider parameters, DataTable schemas, and row mapping.
    /// </summary>
    internal abstract class FieldAccumFactBase : IFact
    {
        /// <summary>
        /// Backing fields for the public properties below. In the shown code they are assigned only
        /// inside the setters, so every write also raises its Specified flag.
        /// </summary>
        private int _batchKey;
        private int _docKey;
        private int _fieldKey;
        private int _groupValueKey;
        private DateTime _dtLastRecog;
        private DateTime _dtLastValid;
        private DateTime _dtLastCorrec;
        private DateTime _dtLastReview;
        private DateTime _dtLastClass;
        private DateTime _dtLastSess;
        private int _fieldTblIndex;
        private int _fieldRecogStatusKey;
        private int _keyStrokNum;
        private int _confCorrCharsNum;
        private int _confIncorrCharsNum;
        private int _unconfCorrCharsNum;
        private int _unconfIncorrCharsNum;
        private string _fieldValue;
        private string _originalValue;
        private int _fieldConfidencePerc;
        private int _charsRecognizedNum;
        private int _confCharsNum;
        private int _charsValidatedNum;
        private int _etlJobKey;

        /// <summary>
        /// Each property is first given a default through its setter, and its flag is then cleared.
        /// The order matters: the setter raises the flag, so clearing it first would leave every
        /// column marked as specified. Those columns would then end up in every update.
        /// </summary>
        public FieldAccumFactBase()
        {
            // Key stays -1 until SetKeyValue runs, and GetKey returns -1 until then.
            Key = -1;
            IsKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            DocKey = -1;
            IsDocKeySpecified = false;
            FieldKey = -1;
            IsFieldKeySpecified = false;
            GroupValueKey = -1;
            IsGroupValueKeySpecified = false;
            // All six date columns start at the same fixed placeholder date. An insert of a fact
            // whose dates were never set writes that placeholder, not a null.
            DtLastRecog = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastRecogSpecified = false;
            DtLastValid = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastValidSpecified = false;
            DtLastCorrec = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastCorrecSpecified = false;
            DtLastReview = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastReviewSpecified = false;
            DtLastClass = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastClassSpecified = false;
            DtLastSess = new DateTime(1753, 01, 01, 0, 0, 0);
            IsDtLastSessSpecified = false;
            // Counters and the table index default to 0, while key columns default to -1.
            FieldTblIndex = 0;
            IsFieldTblIndexSpecified = false;
            FieldRecogStatusKey = -1;
            IsFieldRecogStatusKeySpecified = false;
            KeyStrokNum = 0;
            IsKeyStrokNumSpecified = false;
            ConfCorrCharsNum = 0;
            IsConfCorrCharsNumSpecified = false;
            ConfIncorrCharsNum = 0;
            IsConfIncorrCharsNumSpecified = false;
            UnconfCorrCharsNum = 0;
            IsUnconfCorrCharsNumSpecified = false;
            UnconfIncorrCharsNum = 0;
            IsUnconfIncorrCharsNumSpecified = false;
            // Both string columns start with a non-null placeholder text. An unset fact therefore
            // still gives non-null values to the insert parameters and to MapNewDataRow.
            FieldValue = "Not set";
            IsFieldValueSpecified = false;
            OriginalValue = "Not set";
            IsOriginalValueSpecified = false;
            FieldConfidencePerc = 0;
            IsFieldConfidencePercSpecified = false;
            CharsRecognizedNum = 0;
            IsCharsRecognizedNumSpecified = false;
            ConfCharsNum = 0;
            IsConfCharsNumSpecified = false;
            CharsValidatedNum = 0;
            IsCharsValidatedNumSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so it is written only through SetKeyValue and read through GetKey. It feeds the
        /// field_accum_key column in updates and rows.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// Public and settable. A caller can clear it after SetKeyValue to keep the key out of
        /// GetUpdateParameters and MapUpdateDataRow.
        /// </summary>
        public bool IsKeySpecified { get; set; }
        public bool IsBatchKeySpecified { get; set; }
        /// <summary>
        /// Every value property below follows this pattern: the getter returns the backing field,
        /// and the setter stores the value and marks the column specified. Assigning the same value
        /// twice still leaves the flag set.
        /// </summary>
        public int BatchKey
        {
            get
            {
                return _batchKey;
            }
            set
            {
                _batchKey = value;
                IsBatchKeySpecified = true;
            }
        }
        public bool IsDocKeySpecified { get; set; }
        public int DocKey
        {
            get
            {
                return _docKey;
            }
            set
            {
                _docKey = value;
                IsDocKeySpecified = true;
            }
        }
        public bool IsFieldKeySpecified { get; set; }
        public int FieldKey
        {
            get
            {
                return _fieldKey;
            }
            set
            {
                _fieldKey = value;
                IsFieldKeySpecified = true;
            }
        }
        public bool IsGroupValueKeySpecified { get; set; }
        public int GroupValueKey
        {
            get
            {
                return _groupValueKey;
            }
            set
            {
                _groupValueKey = value;
                IsGroupValueKeySpecified = true;
            }
        }
        /// <summary>
        /// Date properties work the same way. Assigning the placeholder date explicitly still marks
        /// the column specified, so an update would write it.
        /// </summary>
        public bool IsDtLastRecogSpecified { get; set; }
        public DateTime DtLastRecog
        {
            get
            {
                return _dtLastRecog;
            }
            set
            {
                _dtLastRecog = value;
                IsDtLastRecogSpecified = true;
            }
        }
        public bool IsDtLastValidSpecified { get; set; }
        public DateTime DtLastValid
        {
            get
            {
                return _dtLastValid;
            }
            set
            {
                _dtLastValid = value;
                IsDtLastValidSpecified = true;
            }
        }
        public bool IsDtLastCorrecSpecified { get; set; }
        public DateTime DtLastCorrec
        {
            get
            {
                return _dtLastCorrec;
            }
            set
            {
                _dtLastCorrec = value;
                IsDtLastCorrecSpecified = true;
            }
        }
        public bool IsDtLastReviewSpecified { get; set; }
        public DateTime DtLastReview
        {
            get
            {
                return _dtLastReview;
            }
            set
            {
                _dtLastReview = value;
                IsDtLastReviewSpecified = true;
            }
        }
        public bool IsDtLastClassSpecified { get; set; }
        public DateTime DtLastClass
        {
            get
            {
                return _dtLastClass;
            }
            set
            {
                _dtLastClass = value;
                IsDtLastClassSpecified = true;
            }
        }
        public bool IsDtLastSessSpecified { get; set; }
        public DateTime DtLastSess
        {
            get
            {
                return _dtLastSess;
            }
            set
            {
                _dtLastSess = value;
                IsDtLastSessSpecified = true;
            }
        }
        public bool IsFieldTblIndexSpecified { get; set; }
        public int FieldTblIndex
        {
            get
            {
                return _fieldTblIndex;
            }
            set
            {
                _fieldTblIndex = value;
                IsFieldTblIndexSpecified = true;
            }
        }
        public bool IsFieldRecogStatusKeySpecified { get; set; }
        public int FieldRecogStatusKey
        {
            get
            {
                return _fieldRecogStatusKey;
            }
            set
            {
                _fieldRecogStatusKey = value;
                IsFieldRecogStatusKeySpecified = true;
            }
        }
        public bool IsKeyStrokNumSpecified { get; set; }
        public int KeyStrokNum
        {
            get
            {
                return _keyStrokNum;
            }
            set
            {
                _keyStrokNum = value;
                IsKeyStrokNumSpecified = true;
            }
        }
        public bool IsConfCorrCharsNumSpecified { get; set; }
        public int ConfCorrCharsNum
        {
            get
            {
                return _confCorrCharsNum;
            }
            set
            {
                _confCorrCharsNum = value;
                IsConfCorrCharsNumSpecified = true;
            }
        }
        public bool IsConfIncorrCharsNumSpecified { get; set; }
        public int ConfIncorrCharsNum
        {
            get
            {
                return _confIncorrCharsNum;
            }
            set
            {
                _confIncorrCharsNum = value;
                IsConfIncorrCharsNumSpecified = true;
            }
        }
        public bool IsUnconfCorrCharsNumSpecified { get; set; }
        public int UnconfCorrCharsNum
        {
            get
            {
                return _unconfCorrCharsNum;
            }
            set
            {
                _unconfCorrCharsNum = value;
                IsUnconfCorrCharsNumSpecified = true;
            }
        }
        public bool IsUnconfIncorrCharsNumSpecified { get; set; }
        public int UnconfIncorrCharsNum
        {
            get
            {
                return _unconfIncorrCharsNum;
            }
            set
            {
                _unconfIncorrCharsNum = value;
                IsUnconfIncorrCharsNumSpecified = true;
            }
        }
        /// <summary>
        /// Assigning null still marks the column specified, and the null is then passed to
        /// CreateParameter and to the DataRow.
        /// </summary>
        public bool IsFieldValueSpecified { get; set; }
        public string FieldValue
        {
            get
            {
                return _fieldValue;
            }
            set
            {
                _fieldValue = value;
                IsFieldValueSpecified = true;
            }
        }
        public bool IsOriginalValueSpecified { get; set; }
        public string OriginalValue
        {
            get
            {
                return _originalValue;
            }
            set
            {
                _originalValue = value;
                IsOriginalValueSpecified = true;
            }
        }
        public bool IsFieldConfidencePercSpecified { get; set; }
        public int FieldConfidencePerc
        {
            get
            {
                return _fieldConfidencePerc;
            }
            set
            {
                _fieldConfidencePerc = value;
                IsFieldConfidencePercSpecified = true;
            }
        }
        public bool IsCharsRecognizedNumSpecified { get; set; }
        public int CharsRecognizedNum
        {
            get
            {
                return _charsRecognizedNum;
            }
            set
            {
                _charsRecognizedNum = value;
                IsCharsRecognizedNumSpecified = true;
            }
        }
        public bool IsConfCharsNumSpecified { get; set; }
        public int ConfCharsNum
        {
            get
            {
                return _confCharsNum;
            }
            set
            {
                _confCharsNum = value;
                IsConfCharsNumSpecified = true;
            }
        }
        public bool IsCharsValidatedNumSpecified { get; set; }
        public int CharsValidatedNum
        {
            get
            {
                return _charsValidatedNum;
            }
            set
            {
                _charsValidatedNum = value;
                IsCharsValidatedNumSpecified = true;
            }
        }
        /// <summary>
        /// etl_job_key is written last in both the insert and update parameter lists.
        /// </summary>
        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get
            {
                return _etlJobKey;
            }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }

        /// <summary>
        /// Raises IsKeySpecified, so GetUpdateParameters appends the field_accum_key parameter and
        /// GetUpdateString turns it into the WHERE clause.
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
        /// GetUpdateString compares parameter names with this value to pick the WHERE parameter.
        /// The key parameter, DataRow column and schema column must therefore all use this exact
        /// name.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "field_accum_key";
        }

        /// <summary>
        /// Used as the target of the generated UPDATE and as the DataTable name in both schema
        /// builders.
        /// </summary>
        public string GetTableName()
        {
            return "field_accum_fact";
        }

        /// <summary>
        /// The column list follows the same order as the parameters in GetInsertParameters, and the
        /// values text is built by the provider from paramList. A column added here needs a
        /// parameter at the same position there. field_accum_key is not in the list.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into field_accum_fact (batch_key, doc_key, field_key, group_value_key, dt_last_recog, dt_last_valid, dt_last_correc, dt_last_review, dt_last_class, dt_last_sess, field_tbl_index, field_recog_status_key, key_strok_num, conf_corr_chars_num, conf_incorr_chars_num, unconf_corr_chars_num, unconf_incorr_chars_num, field_value, original_value, field_confidence_perc, chars_recognized_num, conf_chars_num, chars_validated_num, etl_job_key) values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Built from every property, whatever the Specified flags say, so unset columns are
            // inserted with their constructor defaults. Value types are cast to int? or DateTime?
            // before CreateParameter. The strings are passed as they are.
            return new List<IDataParameter>() { 
                    provider.CreateParameter("batch_key", (int?)BatchKey), 
                    provider.CreateParameter("doc_key", (int?)DocKey), 
                    provider.CreateParameter("field_key", (int?)FieldKey), 
                    provider.CreateParameter("group_value_key", (int?)GroupValueKey), 
                    provider.CreateParameter("dt_last_recog", (DateTime?)DtLastRecog), 
                    provider.CreateParameter("dt_last_valid", (DateTime?)DtLastValid), 
                    provider.CreateParameter("dt_last_correc", (DateTime?)DtLastCorrec), 
                    provider.CreateParameter("dt_last_review", (DateTime?)DtLastReview), 
                    provider.CreateParameter("dt_last_class", (DateTime?)DtLastClass), 
                    provider.CreateParameter("dt_last_sess", (DateTime?)DtLastSess), 
                    provider.CreateParameter("field_tbl_index", (int?)FieldTblIndex), 
                    provider.CreateParameter("field_recog_status_key", (int?)FieldRecogStatusKey), 
                    provider.CreateParameter("key_strok_num", (int?)KeyStrokNum), 
                    provider.CreateParameter("conf_corr_chars_num", (int?)ConfCorrCharsNum), 
                    provider.CreateParameter("conf_incorr_chars_num", (int?)ConfIncorrCharsNum), 
                    provider.CreateParameter("unconf_corr_chars_num", (int?)UnconfCorrCharsNum), 
                    provider.CreateParameter("unconf_incorr_chars_num", (int?)UnconfIncorrCharsNum), 
                    provider.CreateParameter("field_value", FieldValue), 
                    provider.CreateParameter("original_value", OriginalValue), 
                    provider.CreateParameter("field_confidence_perc", (int?)FieldConfidencePerc), 
                    provider.CreateParameter("chars_recognized_num", (int?)CharsRecognizedNum), 
                    provider.CreateParameter("conf_chars_num", (int?)ConfCharsNum), 
                    provider.CreateParameter("chars_validated_num", (int?)CharsValidatedNum), 
                    provider.CreateParameter("etl_job_key", (int?)EtlJobKey)
                }.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Only flagged columns are added, in a fixed order. Example: a new fact with DocKey =
            // 7 and SetKeyValue(42) yields two parameters, doc_key then field_accum_key.
            List<IDataParameter> p = new List<IDataParameter>();

            if (IsBatchKeySpecified)
            {
                p.Add(provider.CreateParameter("batch_key", (int?)BatchKey));
            }
            if (IsDocKeySpecified)
            {
                p.Add(provider.CreateParameter("doc_key", (int?)DocKey));
            }
            if (IsFieldKeySpecified)
            {
                p.Add(provider.CreateParameter("field_key", (int?)FieldKey));
            }
            if (IsGroupValueKeySpecified)
            {
                p.Add(provider.CreateParameter("group_value_key", (int?)GroupValueKey));
            }
            if (IsDtLastRecogSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_recog", (DateTime?)DtLastRecog));
            }
            if (IsDtLastValidSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_valid", (DateTime?)DtLastValid));
            }
            if (IsDtLastCorrecSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_correc", (DateTime?)DtLastCorrec));
            }
            if (IsDtLastReviewSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_review", (DateTime?)DtLastReview));
            }
            if (IsDtLastClassSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_class", (DateTime?)DtLastClass));
            }
            if (IsDtLastSessSpecified)
            {
                p.Add(provider.CreateParameter("dt_last_sess", (DateTime?)DtLastSess));
            }
            if (IsFieldTblIndexSpecified)
            {
                p.Add(provider.CreateParameter("field_tbl_index", (int?)FieldTblIndex));
            }
            if (IsFieldRecogStatusKeySpecified)
            {
                p.Add(provider.CreateParameter("field_recog_status_key", (int?)FieldRecogStatusKey));
            }
            if (IsKeyStrokNumSpecified)
            {
                p.Add(provider.CreateParameter("key_strok_num", (int?)KeyStrokNum));
            }
            if (IsConfCorrCharsNumSpecified)
            {
                p.Add(provider.CreateParameter("conf_corr_chars_num", (int?)ConfCorrCharsNum));
            }
            if (IsConfIncorrCharsNumSpecified)
            {
                p.Add(provider.CreateParameter("conf_incorr_chars_num", (int?)ConfIncorrCharsNum));
            }
            if (IsUnconfCorrCharsNumSpecified)
            {
                p.Add(provider.CreateParameter("unconf_corr_chars_num", (int?)UnconfCorrCharsNum));
            }
            if (IsUnconfIncorrCharsNumSpecified)
            {
                p.Add(provider.CreateParameter("unconf_incorr_chars_num", (int?)UnconfIncorrCharsNum));
            }
            if (IsFieldValueSpecified)
            {
                p.Add(provider.CreateParameter("field_value", FieldValue));
            }
            if (IsOriginalValueSpecified)
            {
                p.Add(provider.CreateParameter("original_value", OriginalValue));
            }
            if (IsFieldConfidencePercSpecified)
            {
                p.Add(provider.CreateParameter("field_confidence_perc", (int?)FieldConfidencePerc));
            }
            if (IsCharsRecognizedNumSpecified)
            {
                p.Add(provider.CreateParameter("chars_recognized_num", (int?)CharsRecognizedNum));
            }
            if (IsConfCharsNumSpecified)
            {
                p.Add(provider.CreateParameter("conf_chars_num", (int?)ConfCharsNum));
            }
            if (IsCharsValidatedNumSpecified)
            {
                p.Add(provider.CreateParameter("chars_validated_num", (int?)CharsValidatedNum));
            }
            if (IsEtlJobKeySpecified)
            {
                p.Add(provider.CreateParameter("etl_job_key", (int?)EtlJobKey));
            }

            //Where
            if (IsKeySpecified)
            {
                p.Add(provider.CreateParameter("field_accum_key", (int?)Key));
            }
            // If no flag is set, the array is empty.
            return p.ToArray();
        }

        /// <summary>
        /// Turns each parameter into a "name = placeholder," pair. The parameter whose name equals
        /// the key column becomes the WHERE clause instead. Parameter names double as column names,
        /// so paramList should come from GetUpdateParameters.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            //start the update string builder & end it with table name
            System.Text.StringBuilder sUpdate = new System.Text.StringBuilder(string.Format("update {0} set ", GetTableName()));
            // Default WHERE clause that matches no row. Without a key parameter, the UPDATE
            // changes nothing rather than every row in the table.
            string where = string.Format(" where 1 = 2 ");

            //parse to parameterized string the column = namedParameter map
            foreach (IDataParameter p in paramList)
            {
                // Every parameter other than the key goes into the SET list, each followed by a
                // comma.
                if (p.ParameterName != GetKeyColumnName())
                {
                    sUpdate.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else
                {
                    where = string.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            // Removing the last character drops the comma after the final pair. For doc_key and
            // field_accum_key the result is "update field_accum_fact set doc_key = <placeholder>"
            // followed by " where field_accum_key = <placeholder> ".
            return sUpdate.ToString().Remove(sUpdate.Length - 1) + where;
        }

        /// <summary>
        /// Returns -1 if SetKeyValue was never called.
        /// </summary>
        public int GetKey()
        {
            return Key;
        }

        /// <summary>
        /// Fills a new row with every column, flags ignored, so unset columns get their defaults
        /// and the key is -1 when it was never set. The table needs the columns from
        /// CreateTableSchema. A missing column name makes the DataRow indexer throw
        /// ArgumentException.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            var row = table.NewRow();
            row["field_accum_key"] = Key;
            row["batch_key"] = BatchKey;
            row["doc_key"] = DocKey;
            row["field_key"] = FieldKey;
            row["group_value_key"] = GroupValueKey;
            row["dt_last_recog"] = DtLastRecog;
            row["dt_last_valid"] = DtLastValid;
            row["dt_last_correc"] = DtLastCorrec;
            row["dt_last_review"] = DtLastReview;
            row["dt_last_class"] = DtLastClass;
            row["dt_last_sess"] = DtLastSess;
            row["field_tbl_index"] = FieldTblIndex;
            row["field_recog_status_key"] = FieldRecogStatusKey;
            row["key_strok_num"] = KeyStrokNum;
            row["conf_corr_chars_num"] = ConfCorrCharsNum;
            row["conf_incorr_chars_num"] = ConfIncorrCharsNum;
            row["unconf_corr_chars_num"] = UnconfCorrCharsNum;
            row["unconf_incorr_chars_num"] = UnconfIncorrCharsNum;
            row["field_value"] = FieldValue;
            row["original_value"] = OriginalValue;
            row["field_confidence_perc"] = FieldConfidencePerc;
            row["chars_recognized_num"] = CharsRecognizedNum;
            row["conf_chars_num"] = ConfCharsNum;
            row["chars_validated_num"] = CharsValidatedNum;
            row["etl_job_key"] = EtlJobKey;

            // The row is added to the table's Rows before it is returned, so callers must not add
            // it again.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Patches an existing row with flagged columns only. It does not add the row to any table,
        /// and unflagged columns keep whatever the row already held.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // The key is copied into the row only after SetKeyValue, or after IsKeySpecified has
            // been set directly.
            if (IsKeySpecified)
            {
                row["field_accum_key"] = Key;
            }

            if (IsBatchKeySpecified)
            {
                row["batch_key"] = BatchKey;
            }

            if (IsDocKeySpecified)
            {
                row["doc_key"] = DocKey;
            }

            if (IsFieldKeySpecified)
            {
                row["field_key"] = FieldKey;
            }

            if (IsGroupValueKeySpecified)
            {
                row["group_value_key"] = GroupValueKey;
            }

            if (IsDtLastRecogSpecified)
            {
                row["dt_last_recog"] = DtLastRecog;
            }

            if (IsDtLastValidSpecified)
            {
                row["dt_last_valid"] = DtLastValid;
            }

            if (IsDtLastCorrecSpecified)
            {
                row["dt_last_correc"] = DtLastCorrec;
            }

            if (IsDtLastReviewSpecified)
            {
                row["dt_last_review"] = DtLastReview;
            }

            if (IsDtLastClassSpecified)
            {
                row["dt_last_class"] = DtLastClass;
            }

            if (IsDtLastSessSpecified)
            {
                row["dt_last_sess"] = DtLastSess;
            }

            if (IsFieldTblIndexSpecified)
            {
                row["field_tbl_index"] = FieldTblIndex;
            }

            if (IsFieldRecogStatusKeySpecified)
            {
                row["field_recog_status_key"] = FieldRecogStatusKey;
            }

            if (IsKeyStrokNumSpecified)
            {
                row["key_strok_num"] = KeyStrokNum;
            }

            if (IsConfCorrCharsNumSpecified)
            {
                row["conf_corr_chars_num"] = ConfCorrCharsNum;
            }

            if (IsConfIncorrCharsNumSpecified)
            {
                row["conf_incorr_chars_num"] = ConfIncorrCharsNum;
            }

            if (IsUnconfCorrCharsNumSpecified)
            {
                row["unconf_corr_chars_num"] = UnconfCorrCharsNum;
            }

            if (IsUnconfIncorrCharsNumSpecified)
            {
                row["unconf_incorr_chars_num"] = UnconfIncorrCharsNum;
            }

            if (IsFieldValueSpecified)
            {
                row["field_value"] = FieldValue;
            }

            if (IsOriginalValueSpecified)
            {
                row["original_value"] = OriginalValue;
            }

            if (IsFieldConfidencePercSpecified)
            {
                row["field_confidence_perc"] = FieldConfidencePerc;
            }

            if (IsCharsRecognizedNumSpecified)
            {
                row["chars_recognized_num"] = CharsRecognizedNum;
            }

            if (IsConfCharsNumSpecified)
            {
                row["conf_chars_num"] = ConfCharsNum;
            }

            if (IsCharsValidatedNumSpecified)
            {
                row["chars_validated_num"] = CharsValidatedNum;
            }

            if (IsEtlJobKeySpecified)
            {
                row["etl_job_key"] = EtlJobKey;
            }
        }

        /// <summary>
        /// Creates a table named after GetTableName and delegates to the overload, which adds the
        /// columns.
        /// </summary>
        public DataTable CreateTableSchema()
        {
            //create new datable with Fact table
            DataTable dt = new DataTable(GetTableName());
            return CreateTableSchema(dt);
        }

        /// <summary>
        /// Renames the given table and appends all 25 columns in the same order as MapNewDataRow
        /// writes them. If the table already has a column of any of these names, Columns.Add throws
        /// DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            // The key column is first here, although it is absent from the insert column list.
            rv.Columns.Add("field_accum_key", typeof(Int32));
            rv.Columns.Add("batch_key", typeof(Int32));
            rv.Columns.Add("doc_key", typeof(Int32));
            rv.Columns.Add("field_key", typeof(Int32));
            rv.Columns.Add("group_value_key", typeof(Int32));
            rv.Columns.Add("dt_last_recog", typeof(DateTime));
            rv.Columns.Add("dt_last_valid", typeof(DateTime));
            rv.Columns.Add("dt_last_correc", typeof(DateTime));
            rv.Columns.Add("dt_last_review", typeof(DateTime));
            rv.Columns.Add("dt_last_class", typeof(DateTime));
            rv.Columns.Add("dt_last_sess", typeof(DateTime));
            rv.Columns.Add("field_tbl_index", typeof(Int32));
            rv.Columns.Add("field_recog_status_key", typeof(Int32));
            rv.Columns.Add("key_strok_num", typeof(Int32));
            rv.Columns.Add("conf_corr_chars_num", typeof(Int32));
            rv.Columns.Add("conf_incorr_chars_num", typeof(Int32));
            rv.Columns.Add("unconf_corr_chars_num", typeof(Int32));
            rv.Columns.Add("unconf_incorr_chars_num", typeof(Int32));
            // field_value and original_value are the only string columns; every other column is
            // Int32 or DateTime.
            rv.Columns.Add("field_value", typeof(string));
            rv.Columns.Add("original_value", typeof(string));
            rv.Columns.Add("field_confidence_perc", typeof(Int32));
            rv.Columns.Add("chars_recognized_num", typeof(Int32));
            rv.Columns.Add("conf_chars_num", typeof(Int32));
            rv.Columns.Add("chars_validated_num", typeof(Int32));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }

        /// <summary>
        /// Builds the same columns, names and types as CreateTableSchema, but every column rejects
        /// DBNull. Rows must supply a value for all 25 columns, as MapNewDataRow does.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            //create new datable with Fact table
            DataTable dt = new DataTable(GetTableName());

            // The key column only disallows DBNull here, in the same way as the other columns.
            DataColumn pk = dt.Columns.Add("field_accum_key", typeof(Int32));
            pk.AllowDBNull = false;
            DataColumn c1 = dt.Columns.Add("batch_key", typeof(Int32));
            c1.AllowDBNull = false;
            DataColumn c2 = dt.Columns.Add("doc_key", typeof(Int32));
            c2.AllowDBNull = false;
            DataColumn c3 = dt.Columns.Add("field_key", typeof(Int32));
            c3.AllowDBNull = false;
            DataColumn c4 = dt.Columns.Add("group_value_key", typeof(Int32));
            c4.AllowDBNull = false;
            DataColumn c5 = dt.Columns.Add("dt_last_recog", typeof(DateTime));
            c5.AllowDBNull = false;
            DataColumn c6 = dt.Columns.Add("dt_last_valid", typeof(DateTime));
            c6.AllowDBNull = false;
            DataColumn c7 = dt.Columns.Add("dt_last_correc", typeof(DateTime));
            c7.AllowDBNull = false;
            DataColumn c8 = dt.Columns.Add("dt_last_review", typeof(DateTime));
            c8.AllowDBNull = false;
            DataColumn c9 = dt.Columns.Add("dt_last_class", typeof(DateTime));
            c9.AllowDBNull = false;
            DataColumn c10 = dt.Columns.Add("dt_last_sess", typeof(DateTime));
            c10.AllowDBNull = false;
            DataColumn c11 = dt.Columns.Add("field_tbl_index", typeof(Int32));
            c11.AllowDBNull = false;
            DataColumn c12 = dt.Columns.Add("field_recog_status_key", typeof(Int32));
            c12.AllowDBNull = false;
            DataColumn c13 = dt.Columns.Add("key_strok_num", typeof(Int32));
            c13.AllowDBNull = false;
            DataColumn c14 = dt.Columns.Add("conf_corr_chars_num", typeof(Int32));
            c14.AllowDBNull = false;
            DataColumn c15 = dt.Columns.Add("conf_incorr_chars_num", typeof(Int32));
            c15.AllowDBNull = false;
            DataColumn c16 = dt.Columns.Add("unconf_corr_chars_num", typeof(Int32));
            c16.AllowDBNull = false;
            DataColumn c17 = dt.Columns.Add("unconf_incorr_chars_num", typeof(Int32));
            c17.AllowDBNull = false;
            DataColumn c18 = dt.Columns.Add("field_value", typeof(string));
            c18.AllowDBNull = false;
            DataColumn c19 = dt.Columns.Add("original_value", typeof(string));
            c19.AllowDBNull = false;
            DataColumn c20 = dt.Columns.Add("field_confidence_perc", typeof(Int32));
            c20.AllowDBNull = false;
            DataColumn c21 = dt.Columns.Add("chars_recognized_num", typeof(Int32));
            c21.AllowDBNull = false;
            DataColumn c22 = dt.Columns.Add("conf_chars_num", typeof(Int32));
            c22.AllowDBNull = false;
            DataColumn c23 = dt.Columns.Add("chars_validated_num", typeof(Int32));
            c23.AllowDBNull = false;
            DataColumn c24 = dt.Columns.Add("etl_job_key", typeof(Int32));
            c24.AllowDBNull = false;

            return dt;
        }
    }
}
