/*
 * Holds one batch_sess_snapshot_fact row in memory and turns it into SQL text, provider parameters
 * or DataTable rows. Each column property stores its value and raises a matching Is...Specified
 * flag. The constructor assigns defaults and then lowers every flag, and the update paths read the
 * flags so that only marked columns are sent or copied. Inserts send all forty-three non-key
 * columns whatever their flags. BatchSessId is also the name column: it is the only string column
 * and the one value turned into DBNull when null. Callers pair each parameter method with its
 * matching string method and build tables with CreateTableSchema before mapping rows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    /// <summary>
    /// A batch_sess_snapshot_fact row: what one module session did to a batch, identified by the
    /// batch action id (batch_sess_id).
    /// </summary>
    internal class BatchSessSnapshotFact : IFact
    {
        /// <summary>
        /// Backing field of the name column. It is the only reference-typed field, so it alone can
        /// hold null.
        /// </summary>
        private string _batchSessId;
        /// <summary>
        /// These key fields, down to _endTimeKey, take -1 as their constructor default, unlike the
        /// counts further down, which take 0.
        /// </summary>
        private int _modKey;
        private int _stationKey;
        private int _userKey;
        private int _batchKey;
        private int _startDateKey;
        private int _startTimeKey;
        private int _endDateKey;
        private int _endTimeKey;
        /// <summary>
        /// The only DateTime field. The constructor gives it a fixed date rather than DateTime's
        /// zero value, and inserts and MapNewDataRow send that date until a caller assigns another.
        /// </summary>
        private DateTime _dtEndDatetime;
        private int _sessionType;
        /// <summary>
        /// The only bool field. It defaults to false and maps to the bool column of the schema.
        /// </summary>
        private bool _isAttendedSess;
        private int _batchState;
        /// <summary>
        /// From here to _msInClassSep every field is an int that defaults to 0. The type checks
        /// none of them for sign or range.
        /// </summary>
        private int _sessDurationSec;
        private int _docsCreatedNum;
        private int _docsDeletedNum;
        private int _docsComplNum;
        private int _pagesScannedNum;
        private int _pagesReplacedNum;
        private int _pagesDeletedNum;
        private int _formTypesChangedNum;
        private int _keyStrokNum;
        private int _confClassesChangedNum;
        private int _suggClassesAcceptedNum;
        private int _suggClassesChangedNum;
        private int _corrSplitPointsNum;
        private int _wrongSplitPointsNum;
        private int _missedSplitPointsNum;
        private int _foldersSplitNum;
        private int _foldersMergedNum;
        private int _foldersCreatedNum;
        private int _foldersDeletedNum;
        private int _docsUnclassifiedNum;
        private int _batchRuleFailureNum;
        private int _batchRuleProblemNum;
        private int _docRuleFailureNum;
        private int _docRuleProblemNum;
        private int _folderRuleFailureNum;
        private int _folderRuleProblemNum;
        private int _docsNum;
        private int _pagesNum;
        private int _msInClassSep;
        /// <summary>
        /// Defaults to -1 like the other keys.
        /// </summary>
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public BatchSessSnapshotFact()
        {
            // Key is an auto-property with no flag logic, so its flag is lowered explicitly. Until
            // SetKeyValue runs, GetKey and MapNewDataRow report -1.
            Key = -1;
            IsKeySpecified = false;
            // The name column starts as a non-null string, so MapNewDataRow writes text, not
            // DBNull, unless a caller later assigns null.
            BatchSessId = "Not set";
            IsBatchSessIdSpecified = false;
            ModKey = -1;
            IsModKeySpecified = false;
            StationKey = -1;
            IsStationKeySpecified = false;
            UserKey = -1;
            IsUserKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            StartDateKey = -1;
            IsStartDateKeySpecified = false;
            StartTimeKey = -1;
            IsStartTimeKeySpecified = false;
            EndDateKey = -1;
            IsEndDateKeySpecified = false;
            EndTimeKey = -1;
            IsEndTimeKeySpecified = false;
            // The setter raises the flag, so the next line lowers it. Without that step, every
            // update would send this default end date.
            DtEndDatetime = new DateTime(1753, 1, 1);
            IsDtEndDatetimeSpecified = false;
            SessionType = 0;
            IsSessionTypeSpecified = false;
            // The flag for IsAttendedSess is IsIsAttendedSessSpecified, with the doubled prefix,
            // and it is lowered like the others.
            IsAttendedSess = false;
            IsIsAttendedSessSpecified = false;
            BatchState = 0;
            IsBatchStateSpecified = false;
            SessDurationSec = 0;
            IsSessDurationSecSpecified = false;
            DocsCreatedNum = 0;
            IsDocsCreatedNumSpecified = false;
            DocsDeletedNum = 0;
            IsDocsDeletedNumSpecified = false;
            DocsComplNum = 0;
            IsDocsComplNumSpecified = false;
            PagesScannedNum = 0;
            IsPagesScannedNumSpecified = false;
            PagesReplacedNum = 0;
            IsPagesReplacedNumSpecified = false;
            PagesDeletedNum = 0;
            IsPagesDeletedNumSpecified = false;
            FormTypesChangedNum = 0;
            IsFormTypesChangedNumSpecified = false;
            KeyStrokNum = 0;
            IsKeyStrokNumSpecified = false;
            ConfClassesChangedNum = 0;
            IsConfClassesChangedNumSpecified = false;
            SuggClassesAcceptedNum = 0;
            IsSuggClassesAcceptedNumSpecified = false;
            SuggClassesChangedNum = 0;
            IsSuggClassesChangedNumSpecified = false;
            CorrSplitPointsNum = 0;
            IsCorrSplitPointsNumSpecified = false;
            WrongSplitPointsNum = 0;
            IsWrongSplitPointsNumSpecified = false;
            MissedSplitPointsNum = 0;
            IsMissedSplitPointsNumSpecified = false;
            FoldersSplitNum = 0;
            IsFoldersSplitNumSpecified = false;
            FoldersMergedNum = 0;
            IsFoldersMergedNumSpecified = false;
            FoldersCreatedNum = 0;
            IsFoldersCreatedNumSpecified = false;
            FoldersDeletedNum = 0;
            IsFoldersDeletedNumSpecified = false;
            DocsUnclassifiedNum = 0;
            IsDocsUnclassifiedNumSpecified = false;
            BatchRuleFailureNum = 0;
            IsBatchRuleFailureNumSpecified = false;
            BatchRuleProblemNum = 0;
            IsBatchRuleProblemNumSpecified = false;
            DocRuleFailureNum = 0;
            IsDocRuleFailureNumSpecified = false;
            DocRuleProblemNum = 0;
            IsDocRuleProblemNumSpecified = false;
            FolderRuleFailureNum = 0;
            IsFolderRuleFailureNumSpecified = false;
            FolderRuleProblemNum = 0;
            IsFolderRuleProblemNumSpecified = false;
            DocsNum = 0;
            IsDocsNumSpecified = false;
            PagesNum = 0;
            IsPagesNumSpecified = false;
            MsInClassSep = 0;
            IsMsInClassSepSpecified = false;
            // This is the last pair. After the constructor every flag, IsKeySpecified included, is
            // false, so GetUpdateParameters on a fresh instance returns an empty array.
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so outside code reads it through GetKey and writes it through SetKeyValue.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// Public setter: a caller can lower it to keep the key out of updates while Key keeps its
        /// value.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Every setter in this class raises its flag even when the new value equals the old one.
        /// Writing back the current value still puts the column into the next update.
        /// </summary>
        public bool IsBatchSessIdSpecified { get; set; }
        /// <summary>
        /// The string is not checked: null, empty or any length is stored as given. A null value
        /// later becomes DBNull in both DataRow mappers.
        /// </summary>
        public string BatchSessId
        {
            get { return _batchSessId; }
            set { _batchSessId = value; IsBatchSessIdSpecified = true; }
        }

        public bool IsModKeySpecified { get; set; }
        public int ModKey
        {
            get { return _modKey; }
            set { _modKey = value; IsModKeySpecified = true; }
        }

        /// <summary>
        /// StationKey and UserKey, like ModKey, default to -1, and an insert sends that -1
        /// unchanged if they are never assigned.
        /// </summary>
        public bool IsStationKeySpecified { get; set; }
        public int StationKey
        {
            get { return _stationKey; }
            set { _stationKey = value; IsStationKeySpecified = true; }
        }

        public bool IsUserKeySpecified { get; set; }
        public int UserKey
        {
            get { return _userKey; }
            set { _userKey = value; IsUserKeySpecified = true; }
        }

        /// <summary>
        /// BatchKey and the other ..._key properties hold plain ints. Nothing here checks that they
        /// refer to existing rows.
        /// </summary>
        public bool IsBatchKeySpecified { get; set; }
        public int BatchKey
        {
            get { return _batchKey; }
            set { _batchKey = value; IsBatchKeySpecified = true; }
        }

        /// <summary>
        /// Start and end are kept as four separate int keys next to the DateTime DtEndDatetime.
        /// Nothing in this type keeps them consistent with one another.
        /// </summary>
        public bool IsStartDateKeySpecified { get; set; }
        public int StartDateKey
        {
            get { return _startDateKey; }
            set { _startDateKey = value; IsStartDateKeySpecified = true; }
        }

        public bool IsStartTimeKeySpecified { get; set; }
        public int StartTimeKey
        {
            get { return _startTimeKey; }
            set { _startTimeKey = value; IsStartTimeKeySpecified = true; }
        }

        public bool IsEndDateKeySpecified { get; set; }
        public int EndDateKey
        {
            get { return _endDateKey; }
            set { _endDateKey = value; IsEndDateKeySpecified = true; }
        }

        public bool IsEndTimeKeySpecified { get; set; }
        public int EndTimeKey
        {
            get { return _endTimeKey; }
            set { _endTimeKey = value; IsEndTimeKeySpecified = true; }
        }

        public bool IsDtEndDatetimeSpecified { get; set; }
        /// <summary>
        /// Stored and sent as a full DateTime, time part included. No conversion happens between
        /// the setter, the parameter and the row.
        /// </summary>
        public DateTime DtEndDatetime
        {
            get { return _dtEndDatetime; }
            set { _dtEndDatetime = value; IsDtEndDatetimeSpecified = true; }
        }

        /// <summary>
        /// SessionType and BatchState are plain ints. This type gives no meaning to particular
        /// values and stores any int.
        /// </summary>
        public bool IsSessionTypeSpecified { get; set; }
        public int SessionType
        {
            get { return _sessionType; }
            set { _sessionType = value; IsSessionTypeSpecified = true; }
        }

        /// <summary>
        /// IsAttendedSess holds the column value, while IsIsAttendedSessSpecified is its specified
        /// flag.
        /// </summary>
        public bool IsIsAttendedSessSpecified { get; set; }
        public bool IsAttendedSess
        {
            get { return _isAttendedSess; }
            set { _isAttendedSess = value; IsIsAttendedSessSpecified = true; }
        }

        public bool IsBatchStateSpecified { get; set; }
        public int BatchState
        {
            get { return _batchState; }
            set { _batchState = value; IsBatchStateSpecified = true; }
        }

        /// <summary>
        /// SessDurationSec is stored as given. This type never derives it from the start and end
        /// keys or from DtEndDatetime.
        /// </summary>
        public bool IsSessDurationSecSpecified { get; set; }
        public int SessDurationSec
        {
            get { return _sessDurationSec; }
            set { _sessDurationSec = value; IsSessDurationSecSpecified = true; }
        }

        /// <summary>
        /// The document and page counts from here on are independent. For example, DocsCreatedNum =
        /// 3 and DocsDeletedNum = 5 are stored as given, and no net count is derived.
        /// </summary>
        public bool IsDocsCreatedNumSpecified { get; set; }
        public int DocsCreatedNum
        {
            get { return _docsCreatedNum; }
            set { _docsCreatedNum = value; IsDocsCreatedNumSpecified = true; }
        }

        public bool IsDocsDeletedNumSpecified { get; set; }
        public int DocsDeletedNum
        {
            get { return _docsDeletedNum; }
            set { _docsDeletedNum = value; IsDocsDeletedNumSpecified = true; }
        }

        public bool IsDocsComplNumSpecified { get; set; }
        public int DocsComplNum
        {
            get { return _docsComplNum; }
            set { _docsComplNum = value; IsDocsComplNumSpecified = true; }
        }

        public bool IsPagesScannedNumSpecified { get; set; }
        public int PagesScannedNum
        {
            get { return _pagesScannedNum; }
            set { _pagesScannedNum = value; IsPagesScannedNumSpecified = true; }
        }

        public bool IsPagesReplacedNumSpecified { get; set; }
        public int PagesReplacedNum
        {
            get { return _pagesReplacedNum; }
            set { _pagesReplacedNum = value; IsPagesReplacedNumSpecified = true; }
        }

        public bool IsPagesDeletedNumSpecified { get; set; }
        public int PagesDeletedNum
        {
            get { return _pagesDeletedNum; }
            set { _pagesDeletedNum = value; IsPagesDeletedNumSpecified = true; }
        }

        public bool IsFormTypesChangedNumSpecified { get; set; }
        public int FormTypesChangedNum
        {
            get { return _formTypesChangedNum; }
            set { _formTypesChangedNum = value; IsFormTypesChangedNumSpecified = true; }
        }

        public bool IsKeyStrokNumSpecified { get; set; }
        public int KeyStrokNum
        {
            get { return _keyStrokNum; }
            set { _keyStrokNum = value; IsKeyStrokNumSpecified = true; }
        }

        /// <summary>
        /// The classification counts are stored separately, and nothing adds accepted and changed
        /// suggestions together.
        /// </summary>
        public bool IsConfClassesChangedNumSpecified { get; set; }
        public int ConfClassesChangedNum
        {
            get { return _confClassesChangedNum; }
            set { _confClassesChangedNum = value; IsConfClassesChangedNumSpecified = true; }
        }

        public bool IsSuggClassesAcceptedNumSpecified { get; set; }
        public int SuggClassesAcceptedNum
        {
            get { return _suggClassesAcceptedNum; }
            set { _suggClassesAcceptedNum = value; IsSuggClassesAcceptedNumSpecified = true; }
        }

        public bool IsSuggClassesChangedNumSpecified { get; set; }
        public int SuggClassesChangedNum
        {
            get { return _suggClassesChangedNum; }
            set { _suggClassesChangedNum = value; IsSuggClassesChangedNumSpecified = true; }
        }

        /// <summary>
        /// The split-point counts are three independent ints. Their sum is not checked against any
        /// page or document count.
        /// </summary>
        public bool IsCorrSplitPointsNumSpecified { get; set; }
        public int CorrSplitPointsNum
        {
            get { return _corrSplitPointsNum; }
            set { _corrSplitPointsNum = value; IsCorrSplitPointsNumSpecified = true; }
        }

        public bool IsWrongSplitPointsNumSpecified { get; set; }
        public int WrongSplitPointsNum
        {
            get { return _wrongSplitPointsNum; }
            set { _wrongSplitPointsNum = value; IsWrongSplitPointsNumSpecified = true; }
        }

        public bool IsMissedSplitPointsNumSpecified { get; set; }
        public int MissedSplitPointsNum
        {
            get { return _missedSplitPointsNum; }
            set { _missedSplitPointsNum = value; IsMissedSplitPointsNumSpecified = true; }
        }

        public bool IsFoldersSplitNumSpecified { get; set; }
        public int FoldersSplitNum
        {
            get { return _foldersSplitNum; }
            set { _foldersSplitNum = value; IsFoldersSplitNumSpecified = true; }
        }

        public bool IsFoldersMergedNumSpecified { get; set; }
        public int FoldersMergedNum
        {
            get { return _foldersMergedNum; }
            set { _foldersMergedNum = value; IsFoldersMergedNumSpecified = true; }
        }

        public bool IsFoldersCreatedNumSpecified { get; set; }
        public int FoldersCreatedNum
        {
            get { return _foldersCreatedNum; }
            set { _foldersCreatedNum = value; IsFoldersCreatedNumSpecified = true; }
        }

        public bool IsFoldersDeletedNumSpecified { get; set; }
        public int FoldersDeletedNum
        {
            get { return _foldersDeletedNum; }
            set { _foldersDeletedNum = value; IsFoldersDeletedNumSpecified = true; }
        }

        public bool IsDocsUnclassifiedNumSpecified { get; set; }
        public int DocsUnclassifiedNum
        {
            get { return _docsUnclassifiedNum; }
            set { _docsUnclassifiedNum = value; IsDocsUnclassifiedNumSpecified = true; }
        }

        /// <summary>
        /// Failure and problem counts come in pairs for the batch, document and folder levels, and
        /// each count is its own column.
        /// </summary>
        public bool IsBatchRuleFailureNumSpecified { get; set; }
        public int BatchRuleFailureNum
        {
            get { return _batchRuleFailureNum; }
            set { _batchRuleFailureNum = value; IsBatchRuleFailureNumSpecified = true; }
        }

        public bool IsBatchRuleProblemNumSpecified { get; set; }
        public int BatchRuleProblemNum
        {
            get { return _batchRuleProblemNum; }
            set { _batchRuleProblemNum = value; IsBatchRuleProblemNumSpecified = true; }
        }

        public bool IsDocRuleFailureNumSpecified { get; set; }
        public int DocRuleFailureNum
        {
            get { return _docRuleFailureNum; }
            set { _docRuleFailureNum = value; IsDocRuleFailureNumSpecified = true; }
        }

        public bool IsDocRuleProblemNumSpecified { get; set; }
        public int DocRuleProblemNum
        {
            get { return _docRuleProblemNum; }
            set { _docRuleProblemNum = value; IsDocRuleProblemNumSpecified = true; }
        }

        public bool IsFolderRuleFailureNumSpecified { get; set; }
        public int FolderRuleFailureNum
        {
            get { return _folderRuleFailureNum; }
            set { _folderRuleFailureNum = value; IsFolderRuleFailureNumSpecified = true; }
        }

        public bool IsFolderRuleProblemNumSpecified { get; set; }
        public int FolderRuleProblemNum
        {
            get { return _folderRuleProblemNum; }
            set { _folderRuleProblemNum = value; IsFolderRuleProblemNumSpecified = true; }
        }

        /// <summary>
        /// DocsNum and PagesNum are kept apart from the created, deleted and scanned counts above,
        /// and no code here relates them.
        /// </summary>
        public bool IsDocsNumSpecified { get; set; }
        public int DocsNum
        {
            get { return _docsNum; }
            set { _docsNum = value; IsDocsNumSpecified = true; }
        }

        public bool IsPagesNumSpecified { get; set; }
        public int PagesNum
        {
            get { return _pagesNum; }
            set { _pagesNum = value; IsPagesNumSpecified = true; }
        }

        public bool IsMsInClassSepSpecified { get; set; }
        public int MsInClassSep
        {
            get { return _msInClassSep; }
            set { _msInClassSep = value; IsMsInClassSepSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Raising IsKeySpecified is what makes GetUpdateParameters append the
        /// batch_sess_snapshot_key parameter and lets GetUpdateString build a where clause that can
        /// match a row.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        /// <summary>
        /// The name-column accessors map straight onto BatchSessId, so code that finds rows by name
        /// works through batch_sess_id.
        /// </summary>
        public string GetNameColumnValue()
        {
            return BatchSessId;
        }

        public void SetNameColumnValue(string s)
        {
            // Goes through the property setter, so setting the name also marks batch_sess_id for
            // the next update.
            BatchSessId = s;
        }

        /// <summary>
        /// Must match the column name used in GetInsertParameters, GetUpdateParameters and
        /// CreateTableSchema.
        /// </summary>
        public string GetNameColumnName()
        {
            return "batch_sess_id";
        }

        /// <summary>
        /// GetUpdateString compares each parameter name with this exact string to decide which one
        /// becomes the where clause.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "batch_sess_snapshot_key";
        }

        /// <summary>
        /// Used by GetUpdateString and as the DataTable name. The insert text repeats the name
        /// literally, so a rename must change both.
        /// </summary>
        public string GetTableName()
        {
            return "batch_sess_snapshot_fact";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The provider builds the values list from paramList. The forty-three column names
            // here pair up with the forty-three parameters of GetInsertParameters.
            return "insert into batch_sess_snapshot_fact (batch_sess_id, mod_key, station_key, user_key, batch_key, start_date_key, start_time_key, end_date_key, end_time_key, dt_end_datetime, session_type, is_attended_sess, batch_state, sess_duration_sec, docs_created_num, docs_deleted_num, docs_compl_num, pages_scanned_num, pages_replaced_num, pages_deleted_num, form_types_changed_num, key_strok_num, conf_classes_changed_num, sugg_classes_accepted_num, sugg_classes_changed_num, corr_split_points_num, wrong_split_points_num, missed_split_points_num, folders_split_num, folders_merged_num, folders_created_num, folders_deleted_num, docs_unclassified_num, batch_rule_failure_num, batch_rule_problem_num, doc_rule_failure_num, doc_rule_problem_num, folder_rule_failure_num, folder_rule_problem_num, docs_num, pages_num, ms_in_class_sep, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // All columns are sent whatever their flags. An unassigned column goes in with its
            // constructor default: -1 for keys, 0 for counts, false for the bool and the
            // constructor's date for DtEndDatetime.
            List<IDataParameter> paramList = new List<IDataParameter>();
            // BatchSessId is handed to the provider as it is, without the null-to-DBNull step that
            // the row mappers apply.
            paramList.Add(provider.CreateParameter("batch_sess_id", BatchSessId));
            paramList.Add(provider.CreateParameter("mod_key", ModKey));
            paramList.Add(provider.CreateParameter("station_key", StationKey));
            paramList.Add(provider.CreateParameter("user_key", UserKey));
            paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            paramList.Add(provider.CreateParameter("start_date_key", StartDateKey));
            paramList.Add(provider.CreateParameter("start_time_key", StartTimeKey));
            paramList.Add(provider.CreateParameter("end_date_key", EndDateKey));
            paramList.Add(provider.CreateParameter("end_time_key", EndTimeKey));
            paramList.Add(provider.CreateParameter("dt_end_datetime", DtEndDatetime));
            paramList.Add(provider.CreateParameter("session_type", SessionType));
            paramList.Add(provider.CreateParameter("is_attended_sess", IsAttendedSess));
            paramList.Add(provider.CreateParameter("batch_state", BatchState));
            paramList.Add(provider.CreateParameter("sess_duration_sec", SessDurationSec));
            paramList.Add(provider.CreateParameter("docs_created_num", DocsCreatedNum));
            paramList.Add(provider.CreateParameter("docs_deleted_num", DocsDeletedNum));
            paramList.Add(provider.CreateParameter("docs_compl_num", DocsComplNum));
            paramList.Add(provider.CreateParameter("pages_scanned_num", PagesScannedNum));
            paramList.Add(provider.CreateParameter("pages_replaced_num", PagesReplacedNum));
            paramList.Add(provider.CreateParameter("pages_deleted_num", PagesDeletedNum));
            paramList.Add(provider.CreateParameter("form_types_changed_num", FormTypesChangedNum));
            paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            paramList.Add(provider.CreateParameter("conf_classes_changed_num", ConfClassesChangedNum));
            paramList.Add(provider.CreateParameter("sugg_classes_accepted_num", SuggClassesAcceptedNum));
            paramList.Add(provider.CreateParameter("sugg_classes_changed_num", SuggClassesChangedNum));
            paramList.Add(provider.CreateParameter("corr_split_points_num", CorrSplitPointsNum));
            paramList.Add(provider.CreateParameter("wrong_split_points_num", WrongSplitPointsNum));
            paramList.Add(provider.CreateParameter("missed_split_points_num", MissedSplitPointsNum));
            paramList.Add(provider.CreateParameter("folders_split_num", FoldersSplitNum));
            paramList.Add(provider.CreateParameter("folders_merged_num", FoldersMergedNum));
            paramList.Add(provider.CreateParameter("folders_created_num", FoldersCreatedNum));
            paramList.Add(provider.CreateParameter("folders_deleted_num", FoldersDeletedNum));
            paramList.Add(provider.CreateParameter("docs_unclassified_num", DocsUnclassifiedNum));
            paramList.Add(provider.CreateParameter("batch_rule_failure_num", BatchRuleFailureNum));
            paramList.Add(provider.CreateParameter("batch_rule_problem_num", BatchRuleProblemNum));
            paramList.Add(provider.CreateParameter("doc_rule_failure_num", DocRuleFailureNum));
            paramList.Add(provider.CreateParameter("doc_rule_problem_num", DocRuleProblemNum));
            paramList.Add(provider.CreateParameter("folder_rule_failure_num", FolderRuleFailureNum));
            paramList.Add(provider.CreateParameter("folder_rule_problem_num", FolderRuleProblemNum));
            paramList.Add(provider.CreateParameter("docs_num", DocsNum));
            paramList.Add(provider.CreateParameter("pages_num", PagesNum));
            paramList.Add(provider.CreateParameter("ms_in_class_sep", MsInClassSep));
            // EtlJobKey closes both the column list and the parameter list, which keeps the two
            // aligned.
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
            // Example: after SetNameColumnValue("A"), DocsNum = 5 and SetKeyValue(9) on a fresh
            // instance, this returns batch_sess_id, docs_num and batch_sess_snapshot_key, in that
            // order.
            if (IsBatchSessIdSpecified)
                paramList.Add(provider.CreateParameter("batch_sess_id", BatchSessId));
            if (IsModKeySpecified)
                paramList.Add(provider.CreateParameter("mod_key", ModKey));
            if (IsStationKeySpecified)
                paramList.Add(provider.CreateParameter("station_key", StationKey));
            if (IsUserKeySpecified)
                paramList.Add(provider.CreateParameter("user_key", UserKey));
            if (IsBatchKeySpecified)
                paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            if (IsStartDateKeySpecified)
                paramList.Add(provider.CreateParameter("start_date_key", StartDateKey));
            if (IsStartTimeKeySpecified)
                paramList.Add(provider.CreateParameter("start_time_key", StartTimeKey));
            if (IsEndDateKeySpecified)
                paramList.Add(provider.CreateParameter("end_date_key", EndDateKey));
            if (IsEndTimeKeySpecified)
                paramList.Add(provider.CreateParameter("end_time_key", EndTimeKey));
            if (IsDtEndDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_end_datetime", DtEndDatetime));
            if (IsSessionTypeSpecified)
                paramList.Add(provider.CreateParameter("session_type", SessionType));
            // The guard reads the flag IsIsAttendedSessSpecified, while the value sent is
            // IsAttendedSess.
            if (IsIsAttendedSessSpecified)
                paramList.Add(provider.CreateParameter("is_attended_sess", IsAttendedSess));
            if (IsBatchStateSpecified)
                paramList.Add(provider.CreateParameter("batch_state", BatchState));
            if (IsSessDurationSecSpecified)
                paramList.Add(provider.CreateParameter("sess_duration_sec", SessDurationSec));
            // The counts follow the insert list's order, so the set clause lists columns in schema
            // order.
            if (IsDocsCreatedNumSpecified)
                paramList.Add(provider.CreateParameter("docs_created_num", DocsCreatedNum));
            if (IsDocsDeletedNumSpecified)
                paramList.Add(provider.CreateParameter("docs_deleted_num", DocsDeletedNum));
            if (IsDocsComplNumSpecified)
                paramList.Add(provider.CreateParameter("docs_compl_num", DocsComplNum));
            if (IsPagesScannedNumSpecified)
                paramList.Add(provider.CreateParameter("pages_scanned_num", PagesScannedNum));
            if (IsPagesReplacedNumSpecified)
                paramList.Add(provider.CreateParameter("pages_replaced_num", PagesReplacedNum));
            if (IsPagesDeletedNumSpecified)
                paramList.Add(provider.CreateParameter("pages_deleted_num", PagesDeletedNum));
            if (IsFormTypesChangedNumSpecified)
                paramList.Add(provider.CreateParameter("form_types_changed_num", FormTypesChangedNum));
            if (IsKeyStrokNumSpecified)
                paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            if (IsConfClassesChangedNumSpecified)
                paramList.Add(provider.CreateParameter("conf_classes_changed_num", ConfClassesChangedNum));
            if (IsSuggClassesAcceptedNumSpecified)
                paramList.Add(provider.CreateParameter("sugg_classes_accepted_num", SuggClassesAcceptedNum));
            if (IsSuggClassesChangedNumSpecified)
                paramList.Add(provider.CreateParameter("sugg_classes_changed_num", SuggClassesChangedNum));
            if (IsCorrSplitPointsNumSpecified)
                paramList.Add(provider.CreateParameter("corr_split_points_num", CorrSplitPointsNum));
            if (IsWrongSplitPointsNumSpecified)
                paramList.Add(provider.CreateParameter("wrong_split_points_num", WrongSplitPointsNum));
            if (IsMissedSplitPointsNumSpecified)
                paramList.Add(provider.CreateParameter("missed_split_points_num", MissedSplitPointsNum));
            if (IsFoldersSplitNumSpecified)
                paramList.Add(provider.CreateParameter("folders_split_num", FoldersSplitNum));
            if (IsFoldersMergedNumSpecified)
                paramList.Add(provider.CreateParameter("folders_merged_num", FoldersMergedNum));
            if (IsFoldersCreatedNumSpecified)
                paramList.Add(provider.CreateParameter("folders_created_num", FoldersCreatedNum));
            if (IsFoldersDeletedNumSpecified)
                paramList.Add(provider.CreateParameter("folders_deleted_num", FoldersDeletedNum));
            if (IsDocsUnclassifiedNumSpecified)
                paramList.Add(provider.CreateParameter("docs_unclassified_num", DocsUnclassifiedNum));
            if (IsBatchRuleFailureNumSpecified)
                paramList.Add(provider.CreateParameter("batch_rule_failure_num", BatchRuleFailureNum));
            if (IsBatchRuleProblemNumSpecified)
                paramList.Add(provider.CreateParameter("batch_rule_problem_num", BatchRuleProblemNum));
            if (IsDocRuleFailureNumSpecified)
                paramList.Add(provider.CreateParameter("doc_rule_failure_num", DocRuleFailureNum));
            if (IsDocRuleProblemNumSpecified)
                paramList.Add(provider.CreateParameter("doc_rule_problem_num", DocRuleProblemNum));
            if (IsFolderRuleFailureNumSpecified)
                paramList.Add(provider.CreateParameter("folder_rule_failure_num", FolderRuleFailureNum));
            if (IsFolderRuleProblemNumSpecified)
                paramList.Add(provider.CreateParameter("folder_rule_problem_num", FolderRuleProblemNum));
            if (IsDocsNumSpecified)
                paramList.Add(provider.CreateParameter("docs_num", DocsNum));
            if (IsPagesNumSpecified)
                paramList.Add(provider.CreateParameter("pages_num", PagesNum));
            if (IsMsInClassSepSpecified)
                paramList.Add(provider.CreateParameter("ms_in_class_sep", MsInClassSep));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key goes last, but GetUpdateString finds it by name, so its position does not
            // matter there.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("batch_sess_snapshot_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Worked example for batch_sess_id, docs_num and batch_sess_snapshot_key: the set part
            // becomes "batch_sess_id = P,docs_num = P," and the where part " where
            // batch_sess_snapshot_key = P ". Each P is the provider's placeholder for its own
            // name.
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // The comparison is exact and case-sensitive, so a key parameter named in another
                // case would be treated as a set column.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove drops the final character, the comma after the last assignment, so in the
            // example the text ends with the docs_num assignment before the where clause.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        public int GetKey()
        {
            return Key;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // The table must already have every column written below, as CreateTableSchema
            // provides. A missing name makes the DataRow indexer throw.
            DataRow row = table.NewRow();
            // Every column is written whatever its flag, so Key is -1 here unless SetKeyValue ran.
            row["batch_sess_snapshot_key"] = Key;
            // The cast to object lets ?? choose between a string and DBNull. A null BatchSessId
            // becomes DBNull, which a table from CreateTableSchemaWithConstraints rejects when the
            // row is added.
            row["batch_sess_id"] = (object)BatchSessId ?? DBNull.Value;
            row["mod_key"] = ModKey;
            row["station_key"] = StationKey;
            row["user_key"] = UserKey;
            row["batch_key"] = BatchKey;
            row["start_date_key"] = StartDateKey;
            row["start_time_key"] = StartTimeKey;
            row["end_date_key"] = EndDateKey;
            row["end_time_key"] = EndTimeKey;
            // DtEndDatetime and IsAttendedSess fill the DateTime and bool columns of the schema,
            // and the remaining values here are ints.
            row["dt_end_datetime"] = DtEndDatetime;
            row["session_type"] = SessionType;
            row["is_attended_sess"] = IsAttendedSess;
            row["batch_state"] = BatchState;
            row["sess_duration_sec"] = SessDurationSec;
            row["docs_created_num"] = DocsCreatedNum;
            row["docs_deleted_num"] = DocsDeletedNum;
            row["docs_compl_num"] = DocsComplNum;
            row["pages_scanned_num"] = PagesScannedNum;
            row["pages_replaced_num"] = PagesReplacedNum;
            row["pages_deleted_num"] = PagesDeletedNum;
            row["form_types_changed_num"] = FormTypesChangedNum;
            row["key_strok_num"] = KeyStrokNum;
            row["conf_classes_changed_num"] = ConfClassesChangedNum;
            row["sugg_classes_accepted_num"] = SuggClassesAcceptedNum;
            row["sugg_classes_changed_num"] = SuggClassesChangedNum;
            row["corr_split_points_num"] = CorrSplitPointsNum;
            row["wrong_split_points_num"] = WrongSplitPointsNum;
            row["missed_split_points_num"] = MissedSplitPointsNum;
            row["folders_split_num"] = FoldersSplitNum;
            row["folders_merged_num"] = FoldersMergedNum;
            row["folders_created_num"] = FoldersCreatedNum;
            row["folders_deleted_num"] = FoldersDeletedNum;
            row["docs_unclassified_num"] = DocsUnclassifiedNum;
            row["batch_rule_failure_num"] = BatchRuleFailureNum;
            row["batch_rule_problem_num"] = BatchRuleProblemNum;
            row["doc_rule_failure_num"] = DocRuleFailureNum;
            row["doc_rule_problem_num"] = DocRuleProblemNum;
            row["folder_rule_failure_num"] = FolderRuleFailureNum;
            row["folder_rule_problem_num"] = FolderRuleProblemNum;
            row["docs_num"] = DocsNum;
            row["pages_num"] = PagesNum;
            row["ms_in_class_sep"] = MsInClassSep;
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
            // Unlike the update parameters, a flagged key is written here as an ordinary column,
            // so it overwrites the key already in the row.
            if (IsKeySpecified)
                row["batch_sess_snapshot_key"] = Key;
            // Same null handling as MapNewDataRow: a flagged null name is stored as DBNull.
            if (IsBatchSessIdSpecified)
                row["batch_sess_id"] = (object)BatchSessId ?? DBNull.Value;
            if (IsModKeySpecified)
                row["mod_key"] = ModKey;
            if (IsStationKeySpecified)
                row["station_key"] = StationKey;
            if (IsUserKeySpecified)
                row["user_key"] = UserKey;
            if (IsBatchKeySpecified)
                row["batch_key"] = BatchKey;
            if (IsStartDateKeySpecified)
                row["start_date_key"] = StartDateKey;
            if (IsStartTimeKeySpecified)
                row["start_time_key"] = StartTimeKey;
            if (IsEndDateKeySpecified)
                row["end_date_key"] = EndDateKey;
            if (IsEndTimeKeySpecified)
                row["end_time_key"] = EndTimeKey;
            if (IsDtEndDatetimeSpecified)
                row["dt_end_datetime"] = DtEndDatetime;
            if (IsSessionTypeSpecified)
                row["session_type"] = SessionType;
            // The guard is IsIsAttendedSessSpecified, and the value copied is IsAttendedSess.
            if (IsIsAttendedSessSpecified)
                row["is_attended_sess"] = IsAttendedSess;
            if (IsBatchStateSpecified)
                row["batch_state"] = BatchState;
            if (IsSessDurationSecSpecified)
                row["sess_duration_sec"] = SessDurationSec;
            // Count columns are copied one by one under their own flags. An instance with only
            // DocsCreatedNum flagged changes only docs_created_num in the row.
            if (IsDocsCreatedNumSpecified)
                row["docs_created_num"] = DocsCreatedNum;
            if (IsDocsDeletedNumSpecified)
                row["docs_deleted_num"] = DocsDeletedNum;
            if (IsDocsComplNumSpecified)
                row["docs_compl_num"] = DocsComplNum;
            if (IsPagesScannedNumSpecified)
                row["pages_scanned_num"] = PagesScannedNum;
            if (IsPagesReplacedNumSpecified)
                row["pages_replaced_num"] = PagesReplacedNum;
            if (IsPagesDeletedNumSpecified)
                row["pages_deleted_num"] = PagesDeletedNum;
            if (IsFormTypesChangedNumSpecified)
                row["form_types_changed_num"] = FormTypesChangedNum;
            if (IsKeyStrokNumSpecified)
                row["key_strok_num"] = KeyStrokNum;
            if (IsConfClassesChangedNumSpecified)
                row["conf_classes_changed_num"] = ConfClassesChangedNum;
            if (IsSuggClassesAcceptedNumSpecified)
                row["sugg_classes_accepted_num"] = SuggClassesAcceptedNum;
            if (IsSuggClassesChangedNumSpecified)
                row["sugg_classes_changed_num"] = SuggClassesChangedNum;
            if (IsCorrSplitPointsNumSpecified)
                row["corr_split_points_num"] = CorrSplitPointsNum;
            if (IsWrongSplitPointsNumSpecified)
                row["wrong_split_points_num"] = WrongSplitPointsNum;
            if (IsMissedSplitPointsNumSpecified)
                row["missed_split_points_num"] = MissedSplitPointsNum;
            if (IsFoldersSplitNumSpecified)
                row["folders_split_num"] = FoldersSplitNum;
            if (IsFoldersMergedNumSpecified)
                row["folders_merged_num"] = FoldersMergedNum;
            if (IsFoldersCreatedNumSpecified)
                row["folders_created_num"] = FoldersCreatedNum;
            if (IsFoldersDeletedNumSpecified)
                row["folders_deleted_num"] = FoldersDeletedNum;
            if (IsDocsUnclassifiedNumSpecified)
                row["docs_unclassified_num"] = DocsUnclassifiedNum;
            if (IsBatchRuleFailureNumSpecified)
                row["batch_rule_failure_num"] = BatchRuleFailureNum;
            if (IsBatchRuleProblemNumSpecified)
                row["batch_rule_problem_num"] = BatchRuleProblemNum;
            if (IsDocRuleFailureNumSpecified)
                row["doc_rule_failure_num"] = DocRuleFailureNum;
            if (IsDocRuleProblemNumSpecified)
                row["doc_rule_problem_num"] = DocRuleProblemNum;
            if (IsFolderRuleFailureNumSpecified)
                row["folder_rule_failure_num"] = FolderRuleFailureNum;
            if (IsFolderRuleProblemNumSpecified)
                row["folder_rule_problem_num"] = FolderRuleProblemNum;
            if (IsDocsNumSpecified)
                row["docs_num"] = DocsNum;
            if (IsPagesNumSpecified)
                row["pages_num"] = PagesNum;
            if (IsMsInClassSepSpecified)
                row["ms_in_class_sep"] = MsInClassSep;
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
            // The passed table is renamed and gets forty-four columns appended: forty-one ints
            // including the key, one string, one DateTime and one bool. Columns.Add throws if the
            // table already holds any of these names.
            rv.TableName = GetTableName();
            rv.Columns.Add("batch_sess_snapshot_key", typeof(int));
            // The name column, typed string. In this plain schema it accepts DBNull, like every
            // other column.
            rv.Columns.Add("batch_sess_id", typeof(string));
            rv.Columns.Add("mod_key", typeof(int));
            rv.Columns.Add("station_key", typeof(int));
            rv.Columns.Add("user_key", typeof(int));
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("start_date_key", typeof(int));
            rv.Columns.Add("start_time_key", typeof(int));
            rv.Columns.Add("end_date_key", typeof(int));
            rv.Columns.Add("end_time_key", typeof(int));
            // dt_end_datetime and is_attended_sess are the only DateTime and bool columns, and
            // MapNewDataRow fills them from DtEndDatetime and IsAttendedSess.
            rv.Columns.Add("dt_end_datetime", typeof(DateTime));
            rv.Columns.Add("session_type", typeof(int));
            rv.Columns.Add("is_attended_sess", typeof(bool));
            rv.Columns.Add("batch_state", typeof(int));
            rv.Columns.Add("sess_duration_sec", typeof(int));
            // The count columns from here to ms_in_class_sep are all int, matching their int
            // properties.
            rv.Columns.Add("docs_created_num", typeof(int));
            rv.Columns.Add("docs_deleted_num", typeof(int));
            rv.Columns.Add("docs_compl_num", typeof(int));
            rv.Columns.Add("pages_scanned_num", typeof(int));
            rv.Columns.Add("pages_replaced_num", typeof(int));
            rv.Columns.Add("pages_deleted_num", typeof(int));
            rv.Columns.Add("form_types_changed_num", typeof(int));
            rv.Columns.Add("key_strok_num", typeof(int));
            rv.Columns.Add("conf_classes_changed_num", typeof(int));
            rv.Columns.Add("sugg_classes_accepted_num", typeof(int));
            rv.Columns.Add("sugg_classes_changed_num", typeof(int));
            rv.Columns.Add("corr_split_points_num", typeof(int));
            rv.Columns.Add("wrong_split_points_num", typeof(int));
            rv.Columns.Add("missed_split_points_num", typeof(int));
            rv.Columns.Add("folders_split_num", typeof(int));
            rv.Columns.Add("folders_merged_num", typeof(int));
            rv.Columns.Add("folders_created_num", typeof(int));
            rv.Columns.Add("folders_deleted_num", typeof(int));
            rv.Columns.Add("docs_unclassified_num", typeof(int));
            rv.Columns.Add("batch_rule_failure_num", typeof(int));
            rv.Columns.Add("batch_rule_problem_num", typeof(int));
            rv.Columns.Add("doc_rule_failure_num", typeof(int));
            rv.Columns.Add("doc_rule_problem_num", typeof(int));
            rv.Columns.Add("folder_rule_failure_num", typeof(int));
            rv.Columns.Add("folder_rule_problem_num", typeof(int));
            rv.Columns.Add("docs_num", typeof(int));
            rv.Columns.Add("pages_num", typeof(int));
            rv.Columns.Add("ms_in_class_sep", typeof(int));
            // etl_job_key ends the schema, matching the last entry of the insert list.
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            // Every column is set to refuse DBNull. A row with a null BatchSessId therefore makes
            // MapNewDataRow throw NoNullAllowedException when it adds the row, while the other
            // columns always receive a value.
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                column.AllowDBNull = false;
            }
            return rv;
        }
    }
}
