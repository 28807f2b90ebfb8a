/*
 * Receives one batch of messages, checks their ids against the warehouse for records already
 * loaded, and unpacks each message into in-memory DataTables whose columns follow the staging
 * tables. Execute drives the run: it receives the messages with their correlation ids, stops if a
 * service stop was requested, calls MapData to fill the tables, and writes only the workstation
 * table to the staging database itself. The correlation ids of the last receive live in a field
 * shared with ConfirmMessages and DelayMessages; any failure inside Execute delays them before
 * rethrowing, while confirming is left to the caller. InitTables builds the tables, and nothing
 * here clears them between runs.
 */
using System;

using System.Collections.Generic;

using System.Text;

using System.Data;

using Galtarix.Reporting.Integration.DTO;

using Galtarix.Reporting.Integration.DTO.Interfaces;

using Galtarix.Reporting.ETLAgent.DataAccess;

using Galtarix.Reporting.ETLAgent.DorvolinException;

using Galtarix.Reporting.ETLAgent.Util;

using Galtarix.Reporting.ETLAgent.Staging;

using Galtarix.Reporting.ETLAgent.Staging.DataTables;

using Galtarix.Reporting.ETLAgent.Logging;

using Galtarix.Reporting.ETLAgent.Services;



namespace Galtarix.Reporting.ETLAgent.Staging

{

    /// <summary>

    /// Staging task

    /// Purpose:

    /// - Communicate with MQ

    /// - Receive data from the queue

    /// - Map XML to in-memory DataTable structures

    /// </summary>

    internal class ReceiveWSADataTask

    {

        // Makes calls to WSA

        IDataReceiver _receiver;



        /// <summary>
        /// The public tables below are the staged output of a run: MapData fills them and they stay
        /// in these fields for other code to read. InitTables replaces every one of them with a new
        /// empty table, so a caller holding an old reference would no longer see new rows.
        /// </summary>
        public DataTable t_kc_batch_action;

        public DataTable t_batch_edit;

        public DataTable t_batch_field;

        public DataTable t_change_details_doc_act;

        public DataTable t_change_details_page_act;

        public DataTable t_status_kc_doc;

        public DataTable t_status_kc_doc_page;

        public DataTable t_status_kc_doc_field;

        public DataTable t_change_details_batch_act;

        public DataTable t_change_details_folder_act;

        public DataTable t_change_details_general_act;

        public DataTable t_folder;

        public DataTable t_admin_action;

        public DataTable t_workstations;



        /// <summary>
        /// Builds the table schemas in InitTables and copies chosen columns from one table into
        /// another.
        /// </summary>
        DataTableFactory _dtFactory = new DataTableFactory();

        ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// Correlation ids returned by the last Receive. This list is the state shared by Execute,
        /// ConfirmMessages and DelayMessages, and both of the latter leave it empty whether or not
        /// the receiver call succeeds.
        /// </summary>
        List<String> _correlData = new List<string>();

        /// <summary>
        /// Warehouse database, used only by MapData and AddDuplicates to find ids that were already
        /// loaded.
        /// </summary>
        IDBMSProvider _whProvider;

        /// <summary>
        /// Staging database, used only to load and update the workstation table at the end of
        /// Execute.
        /// </summary>
        IDBMSProvider _stagingProvider;



        /// <summary>
        /// InitTables runs here so every table field is non-null before the first Execute or
        /// MapData call.
        /// </summary>
        public ReceiveWSADataTask(IDataReceiver receiver, IDBMSProvider whProvider, IDBMSProvider stagingProvider)

        {

            _receiver = receiver;

            _whProvider = whProvider;

            _stagingProvider = stagingProvider;

            InitTables();

        }



        public void SetUrl(string url)

        {

            _receiver.SetUrl(url);

        }



        /// <summary>
        /// Creates each table from its type, then widens the child tables with columns copied from
        /// their parent tables. MapData later writes parent values into those copied columns by
        /// name, so a column dropped from these lists would make those writes fail. The order
        /// matters: a table must be created, and extended where needed, before another table copies
        /// columns from it.
        /// </summary>
        public void InitTables()

        {

            t_kc_batch_action = _dtFactory.CreateTable(typeof(KcBatchAction), "kc_batch_action");

            t_batch_edit = _dtFactory.CreateTable(typeof(BatchEdit), "batch_edit");

            t_admin_action = _dtFactory.CreateTable(typeof(AdminAction), "admin_action");

            t_batch_field = _dtFactory.CreateTable(typeof(BatchField), "batch_field");

            // Batch field rows carry three columns from the batch action; MapData fills them from
            // the owning batch action for every field row it adds.
            _dtFactory.AddColumns(t_batch_field, t_kc_batch_action, "session_kc_batch_id, kc_batch_action_id, session_end_datetime");

            t_change_details_doc_act = _dtFactory.CreateTable(typeof(ChangeDetailsDocAct), "change_details_doc_act");

            // No column list is passed here or for the other change-details tables; MapData writes
            // fifteen batch-edit values (batch_edit_id plus fourteen session columns) into every
            // change-details row, so those columns must come across from t_batch_edit.
            _dtFactory.AddColumns(t_change_details_doc_act, t_batch_edit);

            t_change_details_page_act = _dtFactory.CreateTable(typeof(ChangeDetailsPageAct), "change_details_page_act");

            _dtFactory.AddColumns(t_change_details_page_act, t_batch_edit);

            t_change_details_batch_act = _dtFactory.CreateTable(typeof(ChangeDetailsBatchAct), "change_details_batch_act");

            _dtFactory.AddColumns(t_change_details_batch_act, t_batch_edit);

            t_change_details_folder_act = _dtFactory.CreateTable(typeof(ChangeDetailsFolderAct), "change_details_folder_act");

            _dtFactory.AddColumns(t_change_details_folder_act, t_batch_edit);

            t_change_details_general_act = _dtFactory.CreateTable(typeof(ChangeDetailsGeneralAct), "change_details_general_act");

            _dtFactory.AddColumns(t_change_details_general_act, t_batch_edit);

            // Sixteen columns from the batch action are copied onto each document status row,
            // matching the sixteen values MapData sets for every row of t_status_kc_doc.
            StringBuilder columns = new StringBuilder();

            columns.Append("session_kc_batch_id, kc_batch_action_id, session_module_id, session_module,");

            columns.Append("session_site_id, session_site_name, session_station_id, session_kc_user, session_kc_user_fullname,"); 

            columns.Append("session_event_type, session_end_datetime, s_type_is_recognition, s_type_is_validation, s_type_is_classification, ");

            columns.Append("s_type_is_correction, s_type_is_docreview");

            t_status_kc_doc = _dtFactory.CreateTable(typeof(StatusKcDoc), "status_kc_doc");

            _dtFactory.AddColumns(t_status_kc_doc, t_kc_batch_action, columns.ToString());

            t_status_kc_doc_page = _dtFactory.CreateTable(typeof(StatusKcDocPage), "status_kc_doc_page");

            StringBuilder columns3 = new StringBuilder();

            columns3.Append("session_kc_batch_id, kc_batch_action_id, ");

            columns3.Append("s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, session_end_datetime, session_kc_user_fullname ");

            // Page status rows get their batch-action columns first and document columns second,
            // so t_status_kc_doc must already exist and be extended by the call above before the
            // next AddColumns reads from it.
            _dtFactory.AddColumns(t_status_kc_doc_page, t_kc_batch_action, columns3.ToString());

            columns3 = new StringBuilder();

            columns3.Append("kc_doc_id, class_tsf_class, class_form_type, session_kc_user, is_exported_completely ");

            _dtFactory.AddColumns(t_status_kc_doc_page, t_status_kc_doc, columns3.ToString());

            t_status_kc_doc_field = _dtFactory.CreateTable(typeof(StatusKcDocField), "status_kc_doc_field");

            StringBuilder columns4 = new StringBuilder();

            columns4.Append("session_kc_batch_id, kc_batch_action_id, ");

            columns4.Append("s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, session_end_datetime ");

            // Field status rows follow the same two-step pattern as page rows: batch-action
            // columns, then kc_doc_id and class_tsf_group_value from the document table.
            _dtFactory.AddColumns(t_status_kc_doc_field, t_kc_batch_action, columns4.ToString());

            columns4 = new StringBuilder();

            columns4.Append("kc_doc_id, class_tsf_group_value");

            _dtFactory.AddColumns(t_status_kc_doc_field, t_status_kc_doc, columns4.ToString());



            t_folder = _dtFactory.CreateTable(typeof(Folder), "folder");

            t_workstations = _dtFactory.CreateTable(typeof(Workstation), "workstation");

            // The is_dupl column that the factory builds from the Workstation type is removed from
            // this table.
            t_workstations.Columns.Remove("is_dupl");

            // machine_name is the primary key, so the table may hold at most one row per machine.
            // While BeginLoadData is in effect, constraint checks are suspended, and EndLoadData
            // in MapData re-checks them, so workstation mapping must not leave two rows with the
            // same machine name.
            t_workstations.PrimaryKey = new DataColumn [] { t_workstations.Columns["machine_name"] };

        }



        /// <summary>
        /// Returns the number of objects received, which counts duplicates and unknown types that
        /// MapData skips; it returns 0 when the receive yields nothing. On any exception it logs
        /// through the extended logger, delays the messages of this receive and rethrows the
        /// original exception.
        /// </summary>
        public int Execute()

        {

            // Handled before the new receive, so retries queued by earlier ConfirmMessages or
            // DelayMessages failures are processed first.
            _receiver.ProcessRetryQueues();

            List<object> receivedData = null;

            // Receive replaces _correlData through its out parameter, so this clear affects only
            // the list from the previous run.
            _correlData.Clear();

            int result = 0;

            try

            {

                IUtil util = new StagingDbUtil();

                try

                {

                    _logger.LogInfo(GetType(), "Receiving data from queue ...");

                    _logger.LogMemory(GetType(), "Before receive ... ");

                    _receiver.Receive(out receivedData, out _correlData);

                    _logger.LogMemory(GetType(), "After receive ... ");

                    // An empty receive returns before any mapping or workstation load, so the
                    // tables keep whatever rows they already held.
                    if (receivedData == null || receivedData.Count == 0)

                    {

                        _logger.LogInfo(GetType(), "No records returned from WSA ...");

                        return 0;

                    }

                    else

                    {

                        result = receivedData.Count;

                        _logger.LogInfo(GetType(), "{0} records returned from WSA ...", receivedData.Count.ToString());

                    }

                }

                catch (Exception ex)

                {

                    // Any receive failure, including an interrupt, is wrapped here, so it reaches
                    // the outer MQ2StagingException handler rather than the interrupt handler.
                    throw new MQ2StagingException("Error while receiving data from queue", ex);

                }



                // A stop requested after receiving but before mapping still goes through the outer
                // handler, so the received messages are delayed rather than lost.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())

                {

                    throw new ServiceStoppingException();

                }



                try

                {

                    _logger.LogInfo(GetType(), "Mapping XML data to memory tables ...");

                    // MapData also checks the stop flag once per message and can throw
                    // ServiceStoppingException partway, leaving the rows already mapped in the
                    // tables.
                    MapData(util, receivedData);

                    _logger.LogMemory(GetType(), "After data mapping ... ");



                    // Only the workstation table is written to staging inside this method; the
                    // other tables are left filled in their public fields.
                    LoadDataTaskInvoker lor = new LoadDataTaskInvoker();

                    LoadWorkstationEx lws = new LoadWorkstationEx(new LoadWorkstation());

                    lor.Load(lws, _stagingProvider, t_workstations);

                    lor.Update(lws, _stagingProvider, t_workstations, string.Empty);



                    // Dropping the only local reference to the message list before GC.Collect lets
                    // the received objects be reclaimed once the tables hold their data.
                    receivedData = null;



                    GC.Collect();

                }

                catch (ServiceStoppingException)

                {

                    throw;

                }

                catch (Exception ex)

                {

                    throw new MQ2StagingException("Error while mapping XML data to staging database tables", ex);

                }



                return result;

            }

            catch (System.Threading.ThreadInterruptedException)

            {

                ILogger logger = LogRegistry.GetLoggerInstanceEx();

                logger.LogInfo(GetType(), "MQ2Warehouse package interrupted ... ", 103);

                DelayMessages();

                throw;

            }

            catch (ServiceStoppingException serviceStop)

            {

                ILogger logger = LogRegistry.GetLoggerInstanceEx();

                logger.LogInfo(GetType(), serviceStop.Message, 103);

                DelayMessages();

                throw;

            }

            catch (MQ2StagingException mqs)

            {

                ILogger logger = LogRegistry.GetLoggerInstanceEx();

                // The error is logged with the inner exception, which holds the original receive
                // or mapping failure.
                logger.LogError(GetType(), mqs.Message, mqs.InnerException, 2);

                DelayMessages();

                throw;

            }

            catch (Exception ex)

            {

                ILogger logger = LogRegistry.GetLoggerInstanceEx();

                logger.LogError(GetType(), "An exception occured in data task ... ", ex, 2);

                DelayMessages();

                throw;

            }

        }



        /// <summary>
        /// Meant to be called after a successful Execute: it confirms exactly the correlation ids
        /// of that run. If confirming fails, the same ids are handed to the receiver for a later
        /// retry. Either way the list ends up empty, so a second call confirms nothing.
        /// </summary>
        public void ConfirmMessages()

        {

            try

            {

                _logger.LogInfo(GetType(), "Confirming messages ...");

                _receiver.Confirm(_correlData);

                _correlData.Clear();

            }

            catch (Exception)

            {

                _receiver.SetupConfirmRetry(_correlData);

                _correlData.Clear();

            }

        }



        /// <summary>
        /// Hands the correlation ids of the current receive back to the receiver to be delayed, or,
        /// if that call throws, sets them up for a delay retry. It ends with an empty list in both
        /// cases, so when Execute calls it from a failure handler, a later ConfirmMessages has
        /// nothing to confirm.
        /// </summary>
        public void DelayMessages()

        {

            try

            {

                _logger.LogInfo(GetType(), "Delaying all messages ...");

                _receiver.Delay(_correlData);

                _correlData.Clear();

            }

            catch (Exception)

            {

                _receiver.SetupDelayRetry(_correlData);

                _correlData.Clear();

            }

        }





        /// <summary>

        /// Iterate over the received messages and populate the data tables

        /// </summary>

        /// <param name="receivedData"></param>

        private void MapData(IUtil util, List<object> receivedData)

        {

            MapDataTaskInvoker invoker = new MapDataTaskInvoker();

            int count = 0;

            HashSet<String> mappedBatchActions = new HashSet<string>();

            HashSet<String> mappedBatchEdits = new HashSet<string>();

            HashSet<String> mappedAdminActions = new HashSet<string>();



            // Pass the actions to the data provider for cross referencing

            SessionIdReader idReader = new SessionIdReader(receivedData);



            _logger.LogInfo(GetType(), "Truncating existing id values table in warehouse DB ... ");

            // The table is truncated before the bulk copy so that the joins below see only the ids
            // of this batch.
            _whProvider.TruncateTable("existing_id_values");

            _whProvider.ExecuteBulkCopyTask("existing_id_values", idReader, null);

            // The id reader is closed once the bulk copy has consumed it; the following queries
            // read only from the warehouse.
            idReader.Close();

            idReader.Dispose();



            // Find out the Ids that exist in the fact tables

            _logger.LogInfo(GetType(), "Getting existing records from warehouse ... ");

            string query = "select distinct existing_record_id from batch_sess_snapshot_fact, existing_id_values where batch_sess_id = existing_record_id";

            AddDuplicates(mappedBatchActions, query);



            query = "select distinct existing_record_id from batch_edit_fact, existing_id_values where batch_edit_id = existing_record_id";

            AddDuplicates(mappedBatchEdits, query);



            query = "select distinct existing_record_id from admin_audit_fact, existing_id_values where admin_audit_id = existing_record_id";

            AddDuplicates(mappedAdminActions, query);



            // This warning covers only ids already in the warehouse; repeats within the batch are
            // reported one by one in the loop.
            if (mappedBatchActions.Count > 0 || mappedBatchEdits.Count > 0 || mappedAdminActions.Count > 0)

            {

                _logger.LogWarning(GetType(), "Duplicate messages found. These messages will be discarded");

            }



            // Load mode suspends notifications, index maintenance and constraints on each table
            // until EndLoadData near the end of this method.
            t_kc_batch_action.BeginLoadData();

            t_batch_edit.BeginLoadData();

            t_batch_field.BeginLoadData();

            t_change_details_doc_act.BeginLoadData();

            t_change_details_page_act.BeginLoadData();

            t_status_kc_doc.BeginLoadData();

            t_status_kc_doc_page.BeginLoadData();

            t_status_kc_doc_field.BeginLoadData();

            t_change_details_batch_act.BeginLoadData();

            t_change_details_folder_act.BeginLoadData();

            t_change_details_general_act.BeginLoadData();

            t_folder.BeginLoadData();

            t_admin_action.BeginLoadData();

            t_workstations.BeginLoadData();



            foreach (object obj in receivedData)

            {

                // The stop flag is checked before each message, so a stop leaves the messages
                // mapped so far in the tables and the rest unmapped.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())

                {

                    throw new ServiceStoppingException();

                }



                if (obj is IKcBatchAction)

                {

                    IKcBatchAction ba = (IKcBatchAction)obj;

                    // An id that is empty or only whitespace aborts the whole mapping with an
                    // exception, which Execute wraps as a mapping error. The duplicate check below
                    // compares the untrimmed id.
                    if (string.IsNullOrEmpty(ba.KcBatchActionId.Trim()))

                    {

                        throw new Exception("Cannot import data because the batch action Id is empty");

                    }

                    else if (mappedBatchActions.Contains(ba.KcBatchActionId))

                    {

                        ILogger logger = LogRegistry.GetLoggerInstanceEx();

                        logger.LogWarning(GetType(), "Duplicate batch actions found. The records will be discarded.", 104);

                        _logger.LogWarning(GetType(), "Duplicate batch action found id={0} ... The record will be discarded", ba.KcBatchActionId);

                        // Skipping with continue also skips count++, so duplicates are not
                        // included in the mapped totals logged below.
                        continue;

                    }

                    else

                    {

                        mappedBatchActions.Add(ba.KcBatchActionId);

                    }

                    IWorkstation workstation = new Workstation();

                    workstation.SiteName = ba.SessionSiteName;

                    workstation.MachineName = ba.SessionMachineName;

                    workstation.CallDate = ba.SessionEndDatetime;

                    workstation.CallInfo = "Batch action " + ba.KcBatchActionId;

                    // Every batch action, batch edit and admin action also yields a workstation
                    // record, carrying the site, machine name, date and a short description of the
                    // record that referenced it.
                    invoker.Execute(new MapWorkstationEx(workstation, util), ref t_workstations);



                    invoker.Execute(new MapKcBatchAction(ba, util), ref t_kc_batch_action);

                    foreach (IBatchField bf in ba.GetBatchFieldList())

                    {

                        bf.ParentAltKey = ba.KcBatchActionId;

                        invoker.Execute(new MapBatchField(bf, util), ref t_batch_field);

                        // Each Execute call is expected to append exactly one row at the end of
                        // the table; the code then fills that last row's copied parent columns.
                        // The same pattern is used for every child table below.
                        DataRow row = t_batch_field.Rows[t_batch_field.Rows.Count - 1];

                        row["session_kc_batch_id"] = ba.SessionKcBatchId;

                        row["kc_batch_action_id"] = ba.KcBatchActionId;

                        row["session_end_datetime"] = ba.SessionEndDatetime;

                    }

                    foreach (IFolder f in ba.GetFolderList())

                    {

                        f.ParentAltKey = ba.KcBatchActionId;

                        invoker.Execute(new MapFolder(f, util), ref t_folder);

                    }

                    foreach (IStatusKcDoc sd in ba.GetStatusKcDocList())

                    {

                        // Each document status gets a fresh GUID before mapping so its field and
                        // page rows can point to it through ParentAltKey.
                        sd.StatusKcDocId = Guid.NewGuid().ToString();

                        sd.ParentAltKey = ba.KcBatchActionId;

                        invoker.Execute(new MapStatusKcDoc(sd, util), ref t_status_kc_doc);

                        DataRow row = t_status_kc_doc.Rows[t_status_kc_doc.Rows.Count - 1];

                        row["session_kc_batch_id"] = ba.SessionKcBatchId;

                        row["kc_batch_action_id"] = ba.KcBatchActionId;

                        row["session_module_id"] = ba.SessionModuleId;

                        row["session_module"] = ba.SessionModule;

                        row["session_site_id"] = ba.SessionSiteId;

                        row["session_site_name"] = ba.SessionSiteName;

                        row["session_station_id"] = ba.SessionStationId;

                        row["session_kc_user"] = ba.SessionKcUser;

                        row["session_kc_user_fullname"] = ba.SessionKcUserFullname;

                        row["session_event_type"] = ba.SessionEventType;

                        row["s_type_is_recognition"] = ba.STypeIsRecognition;

                        row["s_type_is_validation"] = ba.STypeIsValidation;

                        row["s_type_is_classification"] = ba.STypeIsClassification;

                        row["s_type_is_correction"] = ba.STypeIsCorrection;

                        row["s_type_is_docreview"] = ba.STypeIsDocreview;

                        row["session_end_datetime"] = ba.SessionEndDatetime;

                        // Field and page rows repeat the batch action and document values in their
                        // copied columns, so each row can be read without joining back to its
                        // parents.
                        foreach (IStatusKcDocField sf in sd.GetStatusKcDocFieldList())

                        {

                            sf.ParentAltKey = sd.StatusKcDocId;

                            invoker.Execute(new MapStatusKcDocField(sf, util), ref t_status_kc_doc_field);

                            DataRow row2 = t_status_kc_doc_field.Rows[t_status_kc_doc_field.Rows.Count - 1];

                            row2["session_kc_batch_id"] = ba.SessionKcBatchId;

                            row2["kc_batch_action_id"] = ba.KcBatchActionId;

                            row2["kc_doc_id"] = sd.KcDocId;

                            row2["class_tsf_group_value"] = sd.ClassTsfGroupValue;

                            row2["s_type_is_recognition"] = ba.STypeIsRecognition;

                            row2["s_type_is_validation"] = ba.STypeIsValidation;

                            row2["s_type_is_classification"] = ba.STypeIsClassification;

                            row2["s_type_is_correction"] = ba.STypeIsCorrection;

                            row2["s_type_is_docreview"] = ba.STypeIsDocreview;

                            row2["session_end_datetime"] = ba.SessionEndDatetime;

                        }

                        foreach (IStatusKcDocPage p in sd.GetStatusKcDocPageList())

                        {

                            p.ParentAltKey = sd.StatusKcDocId;

                            invoker.Execute(new MapStatusKcDocPage(p, util), ref t_status_kc_doc_page);

                            DataRow row2 = t_status_kc_doc_page.Rows[t_status_kc_doc_page.Rows.Count - 1];

                            row2["session_kc_batch_id"] = ba.SessionKcBatchId;

                            row2["kc_batch_action_id"] = ba.KcBatchActionId;

                            row2["kc_doc_id"] = sd.KcDocId;

                            row2["s_type_is_recognition"] = ba.STypeIsRecognition;

                            row2["s_type_is_validation"] = ba.STypeIsValidation;

                            row2["s_type_is_classification"] = ba.STypeIsClassification;

                            row2["s_type_is_correction"] = ba.STypeIsCorrection;

                            row2["s_type_is_docreview"] = ba.STypeIsDocreview;

                            row2["class_tsf_class"] = sd.ClassTsfClass;

                            row2["class_form_type"] = sd.ClassFormType;

                            row2["session_kc_user"] = ba.SessionKcUser;

                            row2["session_kc_user_fullname"] = ba.SessionKcUserFullname;

                            row2["session_end_datetime"] = ba.SessionEndDatetime;

                            row2["is_exported_completely"] = sd.IsExportedCompletely;

                        }



                    }

                }

                else if (obj is IBatchEdit)

                {

                    IBatchEdit be = (IBatchEdit)obj;

                    if (string.IsNullOrEmpty(be.BatchEditId.Trim()))

                    {

                        throw new Exception("Cannot import data because the batch edit Id is empty");

                    }

                    else if (mappedBatchEdits.Contains(be.BatchEditId))

                    {

                        ILogger logger = LogRegistry.GetLoggerInstanceEx();

                        logger.LogWarning(GetType(), "Duplicate batch edits found. The records will be discarded.", 104);

                        _logger.LogWarning(GetType(), "Duplicate batch edit found id={0} ... The record will be discarded", be.BatchEditId);

                        continue;

                    }

                    else

                    {

                        mappedBatchEdits.Add(be.BatchEditId);

                    }



                    // Starts at the current time and is overwritten by each child action's
                    // ActionDatetime, in the order batch, document, general, then page actions. It
                    // ends as the date of the last child visited, not the latest date: batch
                    // actions at 10:00 and a page action at 09:00 give 09:00. With no child
                    // actions it stays at the time of mapping.
                    DateTime defaultDateTime = DateTime.Now;

                    foreach (IChangeDetailsBatchAct bAction in be.GetChangeDetailsBatchActList())

                    {

                        defaultDateTime = bAction.ActionDatetime;

                        bAction.ParentAltKey = be.BatchEditId;

                        invoker.Execute(new MapChangeDetailsBatchAct(bAction, util), ref t_change_details_batch_act);

                        DataRow row = t_change_details_batch_act.Rows[t_change_details_batch_act.Rows.Count - 1];

                        row["batch_edit_id"] = be.BatchEditId;

                        row["session_machine_name"] = be.SessionMachineName;

                        row["session_module"] = be.SessionModule;

                        row["session_module_id"] = be.SessionModuleId;

                        row["session_kc_user"] = be.SessionKcUser;

                        row["session_kc_user_fullname"] = be.SessionKcUserFullname;

                        row["session_station_id"] = be.SessionStationId;

                        row["session_batch_name"] = be.SessionBatchName;

                        row["session_batch_descr"] = be.SessionBatchDescr;

                        row["session_batch_priority"] = be.SessionBatchPriority;

                        row["session_kc_batch_id"] = be.SessionKcBatchId;

                        row["session_batch_class"] = be.SessionBatchClass;

                        row["session_batch_class_descr"] = be.SessionBatchClassDescr;

                        row["session_site_name"] = be.SessionSiteName;

                        row["session_site_id"] = be.SessionSiteId;

                    }

                    foreach (IChangeDetailsDocAct dAction in be.GetChangeDetailsDocActList())

                    {

                        defaultDateTime = dAction.ActionDatetime;

                        dAction.ParentAltKey = be.BatchEditId;

                        invoker.Execute(new MapChangeDetailsDocAct(dAction, util), ref t_change_details_doc_act);

                        DataRow row = t_change_details_doc_act.Rows[t_change_details_doc_act.Rows.Count - 1];

                        row["batch_edit_id"] = be.BatchEditId;

                        row["session_machine_name"] = be.SessionMachineName;

                        row["session_module"] = be.SessionModule;

                        row["session_module_id"] = be.SessionModuleId;

                        row["session_kc_user"] = be.SessionKcUser;

                        row["session_kc_user_fullname"] = be.SessionKcUserFullname;

                        row["session_station_id"] = be.SessionStationId;

                        row["session_batch_name"] = be.SessionBatchName;

                        row["session_batch_descr"] = be.SessionBatchDescr;

                        row["session_batch_priority"] = be.SessionBatchPriority;

                        row["session_kc_batch_id"] = be.SessionKcBatchId;

                        row["session_batch_class"] = be.SessionBatchClass;

                        row["session_batch_class_descr"] = be.SessionBatchClassDescr;

                        row["session_site_name"] = be.SessionSiteName;

                        row["session_site_id"] = be.SessionSiteId;

                    }

                    foreach (IChangeDetailsGeneralAct gAction in be.GetChangeDetailsGeneralActList())

                    {

                        defaultDateTime = gAction.ActionDatetime;

                        gAction.ParentAltKey = be.BatchEditId;

                        invoker.Execute(new MapChangeDetailsGeneralAct(gAction, util), ref t_change_details_general_act);

                        DataRow row = t_change_details_general_act.Rows[t_change_details_general_act.Rows.Count - 1];

                        row["batch_edit_id"] = be.BatchEditId;

                        row["session_machine_name"] = be.SessionMachineName;

                        row["session_module"] = be.SessionModule;

                        row["session_module_id"] = be.SessionModuleId;

                        row["session_kc_user"] = be.SessionKcUser;

                        row["session_kc_user_fullname"] = be.SessionKcUserFullname;

                        row["session_station_id"] = be.SessionStationId;

                        row["session_batch_name"] = be.SessionBatchName;

                        row["session_batch_descr"] = be.SessionBatchDescr;

                        row["session_batch_priority"] = be.SessionBatchPriority;

                        row["session_kc_batch_id"] = be.SessionKcBatchId;

                        row["session_batch_class"] = be.SessionBatchClass;

                        row["session_batch_class_descr"] = be.SessionBatchClassDescr;

                        row["session_site_name"] = be.SessionSiteName;

                        row["session_site_id"] = be.SessionSiteId;

                    }

                    foreach (IChangeDetailsPageAct pAction in be.GetChangeDetailsPageActList())

                    {

                        defaultDateTime = pAction.ActionDatetime;

                        pAction.ParentAltKey = be.BatchEditId;

                        invoker.Execute(new MapChangeDetailsPageAct(pAction, util), ref t_change_details_page_act);

                        DataRow row = t_change_details_page_act.Rows[t_change_details_page_act.Rows.Count - 1];

                        row["batch_edit_id"] = be.BatchEditId;

                        row["session_machine_name"] = be.SessionMachineName;

                        row["session_module"] = be.SessionModule;

                        row["session_module_id"] = be.SessionModuleId;

                        row["session_kc_user"] = be.SessionKcUser;

                        row["session_kc_user_fullname"] = be.SessionKcUserFullname;

                        row["session_station_id"] = be.SessionStationId;

                        row["session_batch_name"] = be.SessionBatchName;

                        row["session_batch_descr"] = be.SessionBatchDescr;

                        row["session_batch_priority"] = be.SessionBatchPriority;

                        row["session_kc_batch_id"] = be.SessionKcBatchId;

                        row["session_batch_class"] = be.SessionBatchClass;

                        row["session_batch_class_descr"] = be.SessionBatchClassDescr;

                        row["session_site_name"] = be.SessionSiteName;

                        row["session_site_id"] = be.SessionSiteId;

                    }



                    // The chosen date is stamped on the batch edit before it is mapped, and it is
                    // also used as the workstation call date below.
                    be.ActionDatetime = defaultDateTime;

                    invoker.Execute(new MapBatchEdit(be, util), ref t_batch_edit);



                    IWorkstation workstation = new Workstation();

                    workstation.SiteName = be.SessionSiteName;

                    workstation.MachineName = be.SessionMachineName;

                    workstation.CallDate = defaultDateTime;

                    workstation.CallInfo = "Batch edit " + be.BatchEditId;

                    invoker.Execute(new MapWorkstationEx(workstation, util), ref t_workstations);

                }

                else if (obj is IAdminAction)

                {

                    IAdminAction aa = (IAdminAction)obj;

                    if (string.IsNullOrEmpty(aa.AdminActionId.Trim()))

                    {

                        throw new Exception("Cannot import data because the admin action Id is empty");

                    }

                    else if (mappedAdminActions.Contains(aa.AdminActionId))

                    {

                        ILogger logger = LogRegistry.GetLoggerInstanceEx();

                        logger.LogWarning(GetType(), "Duplicate admin actions found. The records will be discarded.", 104);

                        _logger.LogWarning(GetType(), "Duplicate admin action found id={0} ... The record will be discarded", aa.AdminActionId);

                        continue;

                    }

                    else

                    {

                        mappedAdminActions.Add(aa.AdminActionId);

                    }



                    invoker.Execute(new MapAdminAction(aa, util), ref t_admin_action);

                    IWorkstation workstation = new Workstation();

                    workstation.SiteName = aa.ActionSiteName;

                    workstation.MachineName = aa.ActionMachineName;

                    workstation.CallDate = aa.ActionDatetime;

                    workstation.CallInfo = "Admin action " + aa.AdminActionId;

                    invoker.Execute(new MapWorkstationEx(workstation, util), ref t_workstations);

                }

                else

                {

                    // Unknown objects are only logged; they still fall through to count++ and are
                    // included in the totals.
                    _logger.LogError(GetType(), "Unknown XML type {0} - ignoring record ...", obj == null ? "null" : obj.GetType().FullName);

                }



                count++;

                // With 2,500 mapped messages this block runs after message 1,000 and message
                // 2,000, and the block after the loop handles the last 500. AcceptChanges marks
                // the rows added so far as Unchanged.
                if (count % 1000 == 0)

                {

                    // Periodically accept pending changes

                    t_kc_batch_action.AcceptChanges();

                    t_batch_field.AcceptChanges();

                    t_folder.AcceptChanges();

                    t_status_kc_doc.AcceptChanges();

                    t_status_kc_doc_page.AcceptChanges();

                    t_status_kc_doc_field.AcceptChanges();

                    t_batch_edit.AcceptChanges();

                    t_change_details_batch_act.AcceptChanges();

                    t_change_details_folder_act.AcceptChanges();

                    t_change_details_doc_act.AcceptChanges();

                    t_change_details_page_act.AcceptChanges();

                    t_workstations.AcceptChanges();

                    t_admin_action.AcceptChanges();



                    _logger.LogInfo(GetType(), "{0} messages mapped ...", count.ToString());

                }

            }



            // A final AcceptChanges covers rows added since the last multiple of 1,000, so every
            // row leaves MapData in the Unchanged state.
            t_kc_batch_action.AcceptChanges();

            t_batch_field.AcceptChanges();

            t_folder.AcceptChanges();

            t_status_kc_doc.AcceptChanges();

            t_status_kc_doc_page.AcceptChanges();

            t_status_kc_doc_field.AcceptChanges();

            t_batch_edit.AcceptChanges();

            t_change_details_batch_act.AcceptChanges();

            t_change_details_folder_act.AcceptChanges();

            t_change_details_doc_act.AcceptChanges();

            t_change_details_page_act.AcceptChanges();

            t_workstations.AcceptChanges();

            t_admin_action.AcceptChanges();



            // Ending load mode re-enables constraints and rebuilds indexes; this is where the
            // machine_name primary key on t_workstations is checked.
            t_kc_batch_action.EndLoadData();

            t_batch_field.EndLoadData();

            t_folder.EndLoadData();

            t_status_kc_doc.EndLoadData();

            t_status_kc_doc_page.EndLoadData();

            t_status_kc_doc_field.EndLoadData();

            t_batch_edit.EndLoadData();

            t_change_details_batch_act.EndLoadData();

            t_change_details_folder_act.EndLoadData();

            t_change_details_doc_act.EndLoadData();

            t_change_details_page_act.EndLoadData();

            t_workstations.EndLoadData();

            t_admin_action.EndLoadData();



            _logger.LogInfo(GetType(), "Total {0} messages mapped ...", count.ToString());

        }



        /// <summary>
        /// Reads the existing_record_id column of each result row as a string and adds it to the
        /// given set. The column must hold string values, or GetString throws.
        /// </summary>
        private void AddDuplicates(HashSet<String> mappedRecords, string query)

        {

            // Add the duplicates to the list

            IDataReader reader = _whProvider.Select(query);

            while (reader.Read())

            {

                string id = reader.GetString(reader.GetOrdinal("existing_record_id"));

                if (!mappedRecords.Contains(id))

                {

                    mappedRecords.Add(id);

                }

            }

            reader.Close();

            reader.Dispose();

        }

    }

}
