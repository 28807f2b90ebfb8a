/*
 * Turns each batch session event row from the source reader into warehouse rows: one Object Audit
 * fact row per event, a Batch Session Snapshot fact row only for close events, and one Batch
 * dimension row per batch id, with later events for the same batch mapped onto that row. For each
 * row, Transform computes date and time keys and the close-event duration, resolves module,
 * station, user and machine keys through a shared dimension lookup, then hands those keys to the
 * per-table processing methods. The result array must hold the Batch dimension, Batch Session
 * Snapshot and Object Audit tables in that order, and Transform builds their schemas itself. Load
 * notifications stay suspended for the whole run, and changes are accepted at the end.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
	using System;
	using System.Collections.Generic;
	using System.Data;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Util;
	using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
	using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
	using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
	using Galtarix.Reporting.Integration;

	/// <summary>
	/// Task to transform input data to Batch dimension, Object Audit fact and Batch Session Snapshot fact.<br/>
	/// There are few data Lookups that are resolved base on transformed data.
	/// </summary>
	internal class TransformKcBatchAction : ITransformDataTask2
	{
		/// <summary>
		/// Used only to build the dimension lookup in Transform; this class runs no queries through
		/// it directly.
		/// </summary>
		private IDBMSProvider _dbProvider;

		/// <summary>
		/// Stamped as EtlJobKey on every dimension and fact object built here, so all rows from one
		/// run carry the same job key.
		/// </summary>
		private int _etlJobKey;

		/// <summary>
		/// Data utility for formating and converting data type.
		/// </summary>
		private DBDataUtil _dbUtil;

		/// <summary>
		/// ETL log.
		/// </summary>
		private ILogger _logger;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="dbProvider"></param>
		public TransformKcBatchAction(IDBMSProvider dbProvider, int etlJobKey)
		{
			this._dbUtil = new DBDataUtil();
			this._logger = LogRegistry.GetLoggerInstance();

			this._dbProvider = dbProvider;
			this._etlJobKey = etlJobKey;
		}

		/// <summary>
		/// Transform data read from source reader into dimension, fact data tables.
		/// </summary>
		/// <param name="sourceData"></param>
		/// <param name="result"></param>
		public void Transform(IDataReader sourceData, DataTable[] result)
		{
			// Per-row working values; each is reassigned near the top of every loop pass before it
			// is used.
			DateTime sessionEndTime;
			DateTime sessionStartTime;
			bool isAttended;
			int batchAction;
			int sessionDurationSeconds;

			// These lookup objects are created once and reused for every row: each SetValue call
			// replaces the held value and LookupInt is called right after it, so every key must be
			// read in this set-then-read order before the next SetValue.
			LookupDateKey lDateKey = new LookupDateKey();
			LookupTimeKey lTimeKey = new LookupTimeKey();
			// Shared across all rows and passed down to the key and batch dimension methods, it
			// turns each dimension object or composed key into an integer key.
			LookupOrInsertDimKey lDimKey = new LookupOrInsertDimKey(null, this._dbProvider, this._etlJobKey);

			BatchDim batchDim = new BatchDim();
			// Result tables are positional: index 0 gets the Batch dimension schema, 1 the session
			// snapshot schema and 2 the object audit schema; an array with fewer than three tables
			// throws IndexOutOfRangeException.
			batchDim.CreateTableSchema(result[0]);
			DataTable tBatchDim = result[0];
			// This primary key is what lets ProcessBatchDim call Rows.Find with a batch id to
			// reach a row added earlier in the same run; without a primary key, Find throws
			// MissingPrimaryKeyException.
			tBatchDim.PrimaryKey = new DataColumn[] { tBatchDim.Columns[batchDim.GetNameColumnName()] };

			BatchSessSnapshotFact sessionSnapshot = new BatchSessSnapshotFact();
			sessionSnapshot.CreateTableSchema(result[1]);
			DataTable tBatchSessionSnapshot = result[1];
			// Adds the batch dimension's name column to the snapshot table, so its fact rows can
			// carry the batch reference beside their own schema columns.
			tBatchSessionSnapshot.Columns.Add(batchDim.GetNameColumnName(), typeof(string));

			ObjectAuditFact objAuditFct = new ObjectAuditFact();
			objAuditFct.CreateTableSchema(result[2]);
			DataTable tObjectAudit = result[2];
			tObjectAudit.Columns.Add(batchDim.GetNameColumnName(), typeof(string));

			// BeginLoadData suspends notifications, index maintenance and constraint checks while
			// rows are added; EndLoadData below turns them back on and checks constraints at that
			// point.
			tBatchDim.BeginLoadData();
			tBatchSessionSnapshot.BeginLoadData();
			tObjectAudit.BeginLoadData();

			// Millisecond tick count used only for the elapsed-time log line at the end.
			long startTime = Environment.TickCount;

			// Batch ids that already have a dimension row in this run; values mirror the keys, and
			// only the key test is used.
			IDictionary<string, string> inserted = new Dictionary<string, string>();
			int sum = 0;

			// Reads the reader to its end, and nothing resets it, so rows read before this call
			// are not transformed.
			while (sourceData.Read())
			{
				batchAction = this._dbUtil.GetIntOrDef(sourceData["session_event_type"]);
				sessionStartTime = this._dbUtil.GetDateOrDef(sourceData["session_start_time"]);
				sessionEndTime = this._dbUtil.GetDateOrDef(sourceData["session_end_datetime"]);

				int sessionStartDateKey = lDateKey.SetValue(sessionStartTime).LookupInt();
				int sessionStartTimeKey = lTimeKey.SetValue(sessionStartTime).LookupInt();
				int sessionEndDateKey = lDateKey.SetValue(sessionEndTime).LookupInt();
				int sessionEndTimeKey = lTimeKey.SetValue(sessionEndTime).LookupInt();

				// Read once here and passed to both the audit and snapshot steps, where it chooses
				// between attended and unattended handling.
				isAttended = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_attended"]);

				sessionDurationSeconds = 0;

				// Duration is recorded only for close events; for example, a start of 10:00:00 and
				// an end of 10:02:30 give TotalSeconds 150.0, stored as 150. Every other event
				// type records 0.
				if (batchAction == Convert.ToInt32(BatchEventTypes.Close))
				{
					sessionDurationSeconds = this._dbUtil.GetIntOrDef((sessionEndTime - sessionStartTime).TotalSeconds);
				}
				else
				{
					sessionDurationSeconds = 0;
				}

				int moduleKey, nextModuleKey, stationKey, userKey, machineKey;
				
				// Dimension keys are resolved once per row and shared by the batch dimension,
				// audit and snapshot rows, so all three point at the same members.
				this.GetKeysForRecord(sessionEndTime, sourceData, lDimKey, out moduleKey, out nextModuleKey,
					out stationKey, out userKey, out machineKey);

				// A fresh BatchDim for each row stops fields this row leaves unset, such as
				// IsDeleted or NextModKey on an open event, from carrying over from the previous
				// row.
				batchDim = new BatchDim();
				this.ProcessBatchDim(sessionEndTime, sourceData, lDimKey, batchDim, tBatchDim, inserted, batchAction,
					 sessionEndDateKey, sessionEndTimeKey, moduleKey, userKey, stationKey, nextModuleKey, sessionStartDateKey, sessionStartTimeKey);

				// Every source row yields one audit row, whatever its event type; a new fact
				// object is built for each row for the same reason as BatchDim.
				objAuditFct = new ObjectAuditFact();
				this.ProcessObjectAudit(sourceData, lDateKey, lTimeKey, lDimKey,
					tObjectAudit, objAuditFct, isAttended, moduleKey, userKey, stationKey, machineKey, sessionStartDateKey,
					sessionStartTimeKey, sessionEndDateKey, sessionEndTimeKey, batchAction);

				// Snapshot rows are written only for close events, so a batch opened but not
				// closed in this run gets audit and dimension rows but no snapshot.
				if (batchAction == Convert.ToInt32(BatchEventTypes.Close))
				{
					sessionSnapshot = new BatchSessSnapshotFact();
					this.ProcessBatchSessionSnapshot(sourceData, sessionSnapshot, tBatchSessionSnapshot, sessionStartDateKey, sessionStartTimeKey, sessionEndDateKey, sessionEndTimeKey, isAttended, moduleKey, stationKey, userKey, nextModuleKey, sessionDurationSeconds);
				}

				sum++;

				// Progress is logged at each multiple of 10000 rows, for example after rows 10000
				// and 20000.
				if (sum % 10000 == 0)
				{
					this._logger.LogInfo(this.GetType(), "Transformed {0} records ... ", sum.ToString());
				}
			}

			// AcceptChanges marks all added and modified rows as Unchanged, so afterwards RowState
			// no longer shows whether a batch row was inserted or updated during this run.
			tBatchDim.AcceptChanges();
			tBatchSessionSnapshot.AcceptChanges();
			tObjectAudit.AcceptChanges();

			tBatchDim.EndLoadData();
			tBatchSessionSnapshot.EndLoadData();
			tObjectAudit.EndLoadData();

			// Integer division truncates, so 2500 ms of elapsed time is logged as 2 seconds.
			this._logger.LogInfo(this.GetType(), "Time " + ((Environment.TickCount - startTime) / 1000) + " seconds, Total transformed records = " + sum);
		}

		/// <summary>
		/// Resolve keys for record.
		/// </summary>
		/// <param name="sessionEndTime"></param>
		/// <param name="sourceData"></param>
		/// <param name="dimLookupIns"></param>
		/// <param name="moduleKey"></param>
		/// <param name="nextModuleKey"></param>
		/// <param name="stationKey"></param>
		/// <param name="userKey"></param>
		/// <param name="machineKey"></param>
		private void GetKeysForRecord(DateTime sessionEndTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns,
			out int moduleKey, out int nextModuleKey, out int stationKey, out int userKey, out int machineKey)
		{
			// Machine and user objects go to the lookup as they are, while module, next module and
			// station go through ComposeKey first; the machine is the only member without a
			// DtLastChange.
			MachineDim machineDim = new MachineDim();
			machineDim.MachineName = this._dbUtil.GetStringOrDef(sourceData["session_machine_name"]);
			machineDim.EtlJobKey = this._etlJobKey;
			machineKey = dimLookupIns.SetValue(machineDim).LookupInt();

			ModDim moduleDim = new ModDim();
			moduleDim.ModId = this._dbUtil.GetStringOrDef(sourceData["session_module_id"]);
			moduleDim.ModName = this._dbUtil.GetStringOrDef(sourceData["session_module"]);
			moduleDim.ModType = _dbUtil.MOD_TYPE_STANDARD;
			// The session end time is recorded as the last change time for the module, next
			// module, station and user members.
			moduleDim.DtLastChange = sessionEndTime;
			moduleDim.EtlJobKey = this._etlJobKey;
			moduleKey = dimLookupIns.SetValue(moduleDim.ComposeKey()).LookupInt();

			// The next module uses the same ModDim shape as the current module but reads the
			// status_next_module columns, so both keys come from the same kind of dimension
			// member.
			ModDim nextModuleDim = new ModDim();
			nextModuleDim.ModId = this._dbUtil.GetStringOrDef(sourceData["status_next_module_id"]);
			nextModuleDim.ModName = this._dbUtil.GetStringOrDef(sourceData["status_next_module"]);
			nextModuleDim.ModType = _dbUtil.MOD_TYPE_STANDARD;
			nextModuleDim.DtLastChange = sessionEndTime;
			nextModuleDim.EtlJobKey = this._etlJobKey;
			nextModuleKey = dimLookupIns.SetValue(nextModuleDim.ComposeKey()).LookupInt();

			StationDim stationDim = new StationDim();
			// Site id goes through GetKeyOrDef, unlike the other station fields, which go through
			// GetStringOrDef.
			stationDim.SiteId = this._dbUtil.GetKeyOrDef(sourceData["session_site_id"]);
			stationDim.SiteName = this._dbUtil.GetStringOrDef(sourceData["session_site_name"]);
			stationDim.StationName = this._dbUtil.GetStringOrDef(sourceData["session_station_id"]);
			stationDim.DtLastChange = sessionEndTime;
			stationDim.EtlJobKey = this._etlJobKey;
			stationKey = dimLookupIns.SetValue(stationDim.ComposeKey()).LookupInt();

			UserDim userDim = new UserDim();
			userDim.UserLogonName = this._dbUtil.GetStringOrDef(sourceData["session_kc_user"]);
			userDim.UserFullname = this._dbUtil.GetStringOrDef(sourceData["session_kc_user_fullname"]);
			userDim.DtLastChange = sessionEndTime;
			userDim.EtlJobKey = this._etlJobKey;
			userKey = dimLookupIns.SetValue(userDim).LookupInt();
		}

		/// <summary>
		/// Process and map fields for Batch Session fact data.
		/// </summary>
		/// <param name="sourceData"></param>
		/// <param name="sessionSnapshot"></param>
		/// <param name="tBatchSessionSnapshot"></param>
		/// <param name="sessionStartDateKey"></param>
		/// <param name="sessionStartTimeKey"></param>
		/// <param name="sessionEndDateKey"></param>
		/// <param name="sessionEndTimeKey"></param>
		/// <param name="isAttended"></param>
		/// <param name="moduleKey"></param>
		/// <param name="stationKey"></param>
		/// <param name="userKey"></param>
		/// <param name="nextModuleKey"></param>
		/// <param name="sessionDurationSeconds"></param>
		private void ProcessBatchSessionSnapshot(IDataReader sourceData, BatchSessSnapshotFact sessionSnapshot, DataTable tBatchSessionSnapshot,
				int sessionStartDateKey, int sessionStartTimeKey, int sessionEndDateKey, int sessionEndTimeKey,
				bool isAttended, int moduleKey, int stationKey, int userKey, int nextModuleKey, int sessionDurationSeconds)
		{
			// Batch Session Snapshot
			sessionSnapshot.DtEndDatetime = this._dbUtil.GetDateOrDef(sourceData["session_end_datetime"]);
			// Date, time and member keys come from Transform, so they match the audit and batch
			// rows built from the same source row.
			sessionSnapshot.StartDateKey = sessionStartDateKey;
			sessionSnapshot.StartTimeKey = sessionStartTimeKey;
			sessionSnapshot.EndDateKey = sessionEndDateKey;
			sessionSnapshot.EndTimeKey = sessionEndTimeKey;
			sessionSnapshot.EtlJobKey = this._etlJobKey;
			sessionSnapshot.StationKey = stationKey;
			sessionSnapshot.ModKey = moduleKey;
			sessionSnapshot.UserKey = userKey;

			sessionSnapshot.BatchRuleFailureNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_batch_rule_fail_num"]);
			sessionSnapshot.BatchRuleProblemNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_batch_problems_num"]);
			sessionSnapshot.BatchSessId = this._dbUtil.GetStringOrDef(sourceData["kc_batch_action_id"]);
			sessionSnapshot.BatchState = this._dbUtil.GetIntOrDef(sourceData["status_batch_state"]);
			sessionSnapshot.ConfClassesChangedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_conf_classes_ch_num"]);
			sessionSnapshot.CorrSplitPointsNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_sep_correct_split_num"]);
			sessionSnapshot.DocRuleFailureNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_doc_rule_fail_num"]);
			sessionSnapshot.DocRuleProblemNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_doc_problems_num"]);
			sessionSnapshot.DocsComplNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_docs_completed_num"]);
			sessionSnapshot.DocsCreatedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_docs_created_num"]);
			sessionSnapshot.DocsDeletedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_docs_deleted_num"]);
			sessionSnapshot.DocsNum = this._dbUtil.GetIntOrDef(sourceData["status_documents_num"]);
			sessionSnapshot.DocsUnclassifiedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_docs_unclassfied_num"]);
			sessionSnapshot.FolderRuleFailureNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folder_rule_fail_num"]);
			sessionSnapshot.FolderRuleProblemNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folder_problems_num"]);
			sessionSnapshot.FoldersCreatedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folders_created_num"]);
			sessionSnapshot.FoldersDeletedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folders_deleted_num"]);
			sessionSnapshot.FoldersMergedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folders_merged_num"]);
			sessionSnapshot.FoldersSplitNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_folders_split_num"]);
			sessionSnapshot.FormTypesChangedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_ch_form_types_num"]);
			sessionSnapshot.IsAttendedSess = isAttended;
			sessionSnapshot.KeyStrokNum = this._dbUtil.GetIntOrDef(sourceData["perf_sum_key_strokes_num"]);
			sessionSnapshot.MissedSplitPointsNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_sep_missing_split_num"]);
			sessionSnapshot.PagesDeletedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_pages_deleted_num"]);
			sessionSnapshot.PagesNum = this._dbUtil.GetIntOrDef(sourceData["status_pages_num"]);
			sessionSnapshot.PagesReplacedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_pages_replaced_num"]);
			sessionSnapshot.PagesScannedNum = this._dbUtil.GetIntOrDef(sourceData["ch_sum_pages_scanned_total_num"]);
			// Only close events reach this method, so this holds the end-minus-start duration
			// computed in Transform.
			sessionSnapshot.SessDurationSec = sessionDurationSeconds;
			sessionSnapshot.SuggClassesAcceptedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_sugg_classes_ac_num"]);
			sessionSnapshot.SuggClassesChangedNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_sugg_classes_ch_num"]);
			sessionSnapshot.WrongSplitPointsNum = this._dbUtil.GetIntOrDef(sourceData["ch_tsf_sep_wrong_split_num"]);
			sessionSnapshot.MsInClassSep = this._dbUtil.GetIntOrDef(sourceData["perf_tsf_time_class_sep_ms"]);

			// The five session type flags go to LookupSessionType, with 0 as its first argument,
			// which turns them into the single SessionType code.
			var isRecognition = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_recognition"]);
			var isValidation = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_validation"]);
			var isClassification = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_classification"]);
			var isCorrection = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_correction"]);
			var isDocReview = this._dbUtil.GetBoolOrDef(sourceData["s_type_is_docreview"]);

			LookupSessionType lSessionType = new LookupSessionType(0, isRecognition, isValidation, isClassification, isCorrection, isDocReview);
			sessionSnapshot.SessionType = lSessionType.LookupInt();

			// batch_id is copied straight from the reader onto the mapped row, without the OrDef
			// conversion used for every other field here.
			DataRow rowDim = sessionSnapshot.MapNewDataRow(tBatchSessionSnapshot);
			rowDim["batch_id"] = sourceData["session_kc_batch_id"];
		}

		/// <summary>
		/// Process and pack data to Object Audit fact.
		/// </summary>
		/// <param name="sourceData"></param>
		/// <param name="dateLookup"></param>
		/// <param name="timeLookup"></param>
		/// <param name="dimLookupIns"></param>
		/// <param name="tObjectAudit"></param>
		/// <param name="objAuditFct"></param>
		/// <param name="isAttended"></param>
		/// <param name="modKey"></param>
		/// <param name="userKey"></param>
		/// <param name="stationKey"></param>
		/// <param name="machineKey"></param>
		/// <param name="sessionStartDateKey"></param>
		/// <param name="sessionStartTimeKey"></param>
		/// <param name="sessionEndDateKey"></param>
		/// <param name="sessionEndTimeKey"></param>
		/// <param name="batchAction"></param>
		private void ProcessObjectAudit(IDataReader sourceData, LookupDateKey dateLookup, LookupTimeKey timeLookup, LookupOrInsertDimKey dimLookupIns,
			DataTable tObjectAudit, ObjectAuditFact objAuditFct, bool isAttended, int modKey, int userKey, int stationKey,
			int machineKey, int sessionStartDateKey, int sessionStartTimeKey, int sessionEndDateKey, int sessionEndTimeKey, int batchAction)
		{
			// Member keys are set here; ResolveBatchAction then fills only the sequence, date,
			// time and action fields.
			objAuditFct.EtlJobKey = this._etlJobKey;
			objAuditFct.StationKey = stationKey;
			objAuditFct.ModKey = modKey;
			objAuditFct.UserKey = userKey;
			objAuditFct.MachineKey = machineKey;

			this.ResolveBatchAction(sourceData, objAuditFct, dateLookup, timeLookup, isAttended,
				sessionStartDateKey, sessionStartTimeKey, sessionEndDateKey, sessionEndTimeKey, batchAction);

			// As in the snapshot, batch_id is copied raw from the reader.
			DataRow objAuditRow = objAuditFct.MapNewDataRow(tObjectAudit);
			objAuditRow["batch_id"] = sourceData["session_kc_batch_id"];
		}

		/// <summary>
		/// Resolve date and time keys for action of object audit.
		/// </summary>
		/// <param name="sourceData"></param>
		/// <param name="objAuditFct"></param>
		/// <param name="dateLookup"></param>
		/// <param name="timeLookup"></param>
		/// <param name="isAttended"></param>
		/// <param name="sessionStartDateKey"></param>
		/// <param name="sessionStartTimeKey"></param>
		/// <param name="sessionEndDateKey"></param>
		/// <param name="sessionEndTimeKey"></param>
		/// <param name="batchAction"></param>
		private void ResolveBatchAction(IDataReader sourceData, ObjectAuditFact objAuditFct,
			ILookupValue dateLookup, ILookupValue timeLookup, bool isAttended,
			int sessionStartDateKey, int sessionStartTimeKey, int sessionEndDateKey, int sessionEndTimeKey, int batchAction)
		{
			objAuditFct.SequenceNum = this._dbUtil.GetIntOrDef(0);

			// Open events are dated with the session start keys and close events with the session
			// end keys; within each, the attended flag picks between the attended and unattended
			// action key.
			if (batchAction == Convert.ToInt32(BatchEventTypes.Open))
			{
				objAuditFct.DateKey = sessionStartDateKey;
				objAuditFct.TimeKey = sessionStartTimeKey;

				if (isAttended)
				{
					objAuditFct.ObjectActionKey = _dbUtil.SESSION_OPEN_ATTENDED_KEY;
				}
				else
				{
					objAuditFct.ObjectActionKey = _dbUtil.SESSION_OPEN_UNATTENDED_KEY;
				}
			}
			else if (batchAction == Convert.ToInt32(BatchEventTypes.Close))
			{
				objAuditFct.DateKey = sessionEndDateKey;
				objAuditFct.TimeKey = sessionEndTimeKey;

				if (isAttended)
				{
					// SESSION_CLOSE_ATT
					objAuditFct.ObjectActionKey = 30004;
				}
				else
				{
					// SESSION_CLOSE_UNATT
					objAuditFct.ObjectActionKey = 30009;
				}
			}
			else
			{
				// Any other event type gets the unknown action key, and DateKey and TimeKey are
				// left unset on the fresh ObjectAuditFact that Transform built for this row.
				objAuditFct.ObjectActionKey = _dbUtil.SESSION_ACTION_UNKNOWN_KEY;
			}
		}

		/// <summary>
		/// Pack source data to Batch dimension.
		/// </summary>
		/// <param name="sessionEndTime"></param>
		/// <param name="sourceData"></param>
		/// <param name="dimLookupIns"></param>
		/// <param name="batchDim"></param>
		/// <param name="tBatchDim"></param>
		/// <param name="inserted"></param>
		/// <param name="batchAction"></param>
		/// <param name="sessionEndDateKey"></param>
		/// <param name="sessionEndTimeKey"></param>
		/// <param name="modKey"></param>
		/// <param name="userKey"></param>
		/// <param name="stationKey"></param>
		/// <param name="nextModuleKey"></param>
		/// <param name="sessionStartDateKey"></param>
		/// <param name="sessionStartTimeKey"></param>
		private void ProcessBatchDim(DateTime sessionEndTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns,
			BatchDim batchDim, DataTable tBatchDim, IDictionary<string, string> inserted,
			int batchAction, int sessionEndDateKey, int sessionEndTimeKey, int modKey, int userKey, int stationKey, int nextModuleKey,
			int sessionStartDateKey, int sessionStartTimeKey)
		{
			// Batch Dimension
			BatchClassDim batchClassDim = new BatchClassDim();
			// The batch class is resolved to a key first, so the batch row can reference it
			// through BatchClassKey.
			batchClassDim.BatchClass = this._dbUtil.GetStringOrDef(sourceData["session_batch_class"]);
			batchClassDim.BatchClassDescr = this._dbUtil.GetStringOrDef(sourceData["session_batch_class_descr"]);
			batchClassDim.DtLastChange = sessionEndTime;
			batchClassDim.EtlJobKey = this._etlJobKey;

			batchDim.BatchClassKey = dimLookupIns.SetValue(batchClassDim).LookupInt();
			batchDim.BatchDescr = this._dbUtil.GetStringOrDef(sourceData["session_batch_descr"]);
			batchDim.BatchId = this._dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
			batchDim.BatchName = this._dbUtil.GetStringOrDef(sourceData["session_batch_name"]);
			batchDim.BatchPriority = this._dbUtil.GetIntOrDef(sourceData["session_batch_priority"]);
			batchDim.BatchState = this._dbUtil.GetIntOrDef(sourceData["status_batch_state"]);
			batchDim.EtlJobKey = this._etlJobKey;

			// can be open or close or direct close if batch is open
			if (batchAction == Convert.ToInt32(BatchEventTypes.Close))
			{
				// A close event records its end date and time keys, its module, station and user,
				// and the next module as the batch's last processing point.
				batchDim.LastProcDateKey = sessionEndDateKey;
				batchDim.LastProcModKey = modKey;
				batchDim.LastProcStationKey = stationKey;
				batchDim.LastProcTimeKey = sessionEndTimeKey;
				batchDim.LastProcUserKey = userKey;
				batchDim.NextModKey = nextModuleKey; // going to be destination/resolution mod
				batchDim.DtLastProcDatetime = this._dbUtil.GetDateOrDef(sourceData["session_end_datetime"]);

				// 256 = BATCH_DELETED
				if (this._dbUtil.GetIntOrDef(sourceData["status_batch_state"]) == 256)
				{
					// Deletion is stamped with the close event's date and time keys; open events
					// never set these fields.
					batchDim.IsDeleted = true;
					batchDim.DeleteDateKey = sessionEndDateKey;
					batchDim.DeleteTimeKey = sessionEndTimeKey;
				}
			}
			else // batch is open
			{
				// Every non-close event, including unknown types, takes this branch: the last
				// processing point is the session start, and NextModKey is left unset.
				batchDim.LastProcDateKey = sessionStartDateKey;
				batchDim.LastProcModKey = modKey;
				batchDim.LastProcStationKey = stationKey;
				batchDim.LastProcTimeKey = sessionStartTimeKey;
				batchDim.LastProcUserKey = userKey;
				batchDim.DtLastProcDatetime = this._dbUtil.GetDateOrDef(sourceData["session_start_time"]);
			}

			// don't insert the same business key twice into result (inserted flag hash table)
			// if already inserted -> update
			if (!inserted.ContainsKey(batchDim.BatchId))
			{
				// The first row seen for a batch id adds a new dimension row and records the id;
				// later rows for the same batch in this run are mapped onto that row through
				// MapUpdateDataRow, so one batch never gets two rows in a run.
				batchDim.MapNewDataRow(tBatchDim);
				inserted.Add(batchDim.BatchId, batchDim.BatchId);
			}
			else
			{
				// Find searches the batch name column made the primary key in Transform.
				DataRow rowBatch = tBatchDim.Rows.Find(batchDim.BatchId);
				batchDim.MapUpdateDataRow(rowBatch);
			}
		}
	}
}
