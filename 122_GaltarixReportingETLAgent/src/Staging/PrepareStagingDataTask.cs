/*
 * Runs one import cycle: it receives a batch of message objects, maps them into in-memory
 * DataTables, bulk-loads those tables into the staging database, runs an update step per table and
 * commits. Control runs Execute → MapData → BulkLoad → UpdateTables → commit → ConfirmMessages.
 * Any failure after the connection opens rolls back, hands the received messages back through
 * DelayMessages and rethrows. The fourteen tables are static, so all instances share them; the
 * constructor rebuilds them, and Cleanup empties them between runs. MapData assigns new surrogate
 * keys, counting up from the largest keys already in the staging database, and drops ids that are
 * already stored.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading;
using System.Runtime.InteropServices;

using System.Data;

using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;

using Galtarix.Reporting.ETLAgent.Staging.DataTables;

using Galtarix.Reporting.ETLAgent.DorvolinException;

using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Services;
using Semaphore = Galtarix.Reporting.ETLAgent.Services.Semaphore;

namespace Galtarix.Reporting.ETLAgent.Staging
{
    /// <summary>
    /// Each instance holds its own provider, receiver and configuration, but the staging tables it
    /// fills are the static fields below, shared by every instance.
    /// </summary>
    class PrepareStagingDataTask
    {
        /// <summary>
        /// Staging database access: connection, selects, scalar queries, bulk copy, stored
        /// procedures, and the transaction that Execute begins and then commits or rolls back.
        /// </summary>
        private IDBMSProvider _dataProvider;
        /// <summary>
        /// Message source; the correlation data it returns from Receive is used later to confirm
        /// the messages on success or delay them on failure.
        /// </summary>
        private IDataReceiver _receiver;
        /// <summary>
        /// Builds the empty staging tables in the constructor from the DTO types.
        /// </summary>
        private DataTableFactory _dtFactory = new DataTableFactory();
        private IConfiguration _config;
        /// <summary>
        /// Progress, memory and detail logger; the catch blocks in Execute and the duplicate
        /// warnings in MapData also log through LogRegistry.GetLoggerInstanceEx() with a reporting
        /// message id.
        /// </summary>
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        // data tables from integration DTO
        // kc_batch_action & subordinates
        private static DataTable t_kc_batch_action;
        /// <summary>
        /// These tables collect mapped rows until BulkLoad writes them; Cleanup clears them and the
        /// constructor replaces them.
        /// </summary>
        private static DataTable t_batch_edit;
        private static DataTable t_batch_field;
        private static DataTable t_change_details_doc_act;
        private static DataTable t_change_details_page_act;
        private static DataTable t_status_kc_doc;
        private static DataTable t_status_kc_doc_page;
        private static DataTable t_status_kc_doc_field;
        private static DataTable t_change_details_batch_act;
        private static DataTable t_change_details_folder_act;
        private static DataTable t_change_details_general_act;
        private static DataTable t_folder;
        private static DataTable t_admin_action;
        /// <summary>
        /// Keyed by machine_name, and without the is_dupl column; both are set up in the
        /// constructor.
        /// </summary>
        private static DataTable t_workstations;

        /// <summary>
        /// Static, so the version query runs only on the first Execute of any instance that gets
        /// past opening the connection; the flag is set even when the version table returns no row.
        /// </summary>
        private static bool _dbVersionLogged = false;


        /// <summary>
        /// Stores the collaborators and rebuilds all fourteen static tables, so constructing
        /// another instance replaces the tables an earlier instance was filling.
        /// </summary>
        public PrepareStagingDataTask(IDBMSProvider dataProvider, IDataReceiver receiver, IConfiguration config)
        {
            _dataProvider = dataProvider;
            _receiver = receiver;
            _config = config;

            // Each table takes its columns from the DTO type and gets the staging table name;
            // UpdateTables later passes these names along as parent table names.
            t_kc_batch_action = _dtFactory.CreateTable(typeof(KcBatchAction), "kc_batch_action");
            t_batch_edit = _dtFactory.CreateTable(typeof(BatchEdit), "batch_edit");
            t_batch_field = _dtFactory.CreateTable(typeof(BatchField), "batch_field");
            t_change_details_doc_act = _dtFactory.CreateTable(typeof(ChangeDetailsDocAct), "change_details_doc_act");
            t_change_details_page_act = _dtFactory.CreateTable(typeof(ChangeDetailsPageAct), "change_details_page_act");
            t_status_kc_doc = _dtFactory.CreateTable(typeof(StatusKcDoc), "status_kc_doc");
            t_status_kc_doc_page = _dtFactory.CreateTable(typeof(StatusKcDocPage), "status_kc_doc_page");
            t_status_kc_doc_field = _dtFactory.CreateTable(typeof(StatusKcDocField), "status_kc_doc_field");
            t_change_details_batch_act = _dtFactory.CreateTable(typeof(ChangeDetailsBatchAct), "change_details_batch_act");
            t_change_details_folder_act = _dtFactory.CreateTable(typeof(ChangeDetailsFolderAct), "change_details_folder_act");
            t_change_details_general_act = _dtFactory.CreateTable(typeof(ChangeDetailsGeneralAct), "change_details_general_act");
            t_folder = _dtFactory.CreateTable(typeof(Folder), "folder");
            t_admin_action = _dtFactory.CreateTable(typeof(AdminAction), "admin_action");
            // After creation, the workstation table gets machine_name as its primary key, so rows
            // can be found by machine name and two rows with the same name are rejected once
            // constraints are enforced; its is_dupl column is also removed.
            t_workstations = _dtFactory.CreateTable(typeof(Workstation), "workstation");

            // define primary keys on t_workstations table
            t_workstations.PrimaryKey = new DataColumn[] { t_workstations.Columns["machine_name"] };
            // also remove is_dupl field
            t_workstations.Columns.Remove("is_dupl");
        }

        /// <summary>
        /// Returns the number of received objects, or 0 when the receiver returns none. Each
        /// failure inside the try is logged with a message id, rolled back, its messages are
        /// delayed, and the exception is rethrown to the caller.
        /// </summary>
        public int Execute()
        {
            // Counts every received object, including duplicates and unknown types that MapData
            // skips; for example, 5 received objects with 2 duplicates still return 5.
            Int32 mappedRecordCount = 0;

            // Called before the try, so an exception here reaches the caller with no rollback, no
            // message delay and no connection close from the finally block.
            _receiver.ProcessRetryQueues();

            // Both lists stay null until Receive fills them, so a failure before or during Receive
            // passes null to DelayMessages.
            List<string> messageCorrelDataList = null;
            List<object> dataList = null;

            try
            {
                // Passed to every mapper that MapData creates.
                IUtil util = new StagingDbUtil();
                IDataReader dataReader;

                // Opens the connection that the finally block closes on every exit from the try,
                // including the early return when nothing was received.
                _dataProvider.GetConnection();

                if (!_dbVersionLogged)
                {
                    // Only the first row of the version table is read and logged.
                    dataReader = _dataProvider.Select("select version, install_datetime from dorvolin_db_version");
                    if (dataReader.Read())
                    {
                        _logger.LogInfo(GetType(), "Staging database version {0}", Convert.ToString(dataReader["version"]));
                        _logger.LogInfo(GetType(), "Installed {0}", Convert.ToString(dataReader["install_datetime"]));
                    }
                    dataReader.Close();

                    _dbVersionLogged = true;
                }

                try
                {
                    _logger.LogInfo(GetType(), "Receiving data from queue ...");
                    _logger.LogMemory(GetType(), "Before receive ... ");
                    // Fills both lists through out parameters; the correlation list is what
                    // Confirm or Delay gets at the end.
                    _receiver.Receive(out dataList, out messageCorrelDataList);

                    _logger.LogMemory(GetType(), "After receive ... ");

                    // This return still runs the finally block, so the connection is closed; no
                    // transaction has been started, and nothing is confirmed or delayed.
                    if (dataList == null || dataList.Count == 0)
                    {
                        _logger.LogInfo(GetType(), "No records returned from WSA ...");
                        return 0; // mapped records 0
                    }
                    else
                    {
                        mappedRecordCount = dataList.Count;
                        _logger.LogInfo(GetType(), "{0} records returned from WSA ...", dataList.Count.ToString());
                    }

                    // does the customer wish to drop indexes while running the import
                    if (_config.GetDropIndexesOnMq2Staging())
                    {
                        // Runs only when configured, before any rows are loaded. It sits inside
                        // the receive try, so a failure here is reported as a receive error.
                        _logger.LogInfo(GetType(), "Dropping indexes if existing ...");
                        _dataProvider.ExecuteSP("sp_drop_idx");
                        _logger.LogInfo(GetType(), "OK ...");
                    }
                }
                catch (Exception e)
                {
                    // Wraps any receive-stage failure so that the MQ2StagingException catch below
                    // logs it with the task-failed message id.
                    throw new MQ2StagingException("Error while receiving data from queue", e);
                }

                // Checked between receive and mapping; MapData checks again before each object.
                // Throwing here rolls back and delays the messages already received.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // map data to staging storage objects (data tables)
                try
                {
                    _logger.LogInfo(GetType(), "Mapping XML data to staging database tables ...");
                    MapData(util, dataList);

                    _logger.LogMemory(GetType(), "After data mapping ... ");

                    // Releases this reference to the received DTOs before the load;
                    // messageCorrelDataList is kept because it is needed for confirm or delay.
                    dataList = null;
                    GC.Collect();
                }
                catch (ServiceStoppingException)
                {
                    // Rethrown unchanged so a stop request reaches its own catch instead of being
                    // wrapped as a mapping error.
                    throw;
                }
                catch (Exception e)
                {
                    throw new MQ2StagingException("Error while mapping XML data to staging database tables", e);
                }

                // do the bulk load
                if (_dataProvider.IsTransactionalBulkInsertSupported())
                {
                    // With transactional bulk insert, the bulk load and the updates share one
                    // transaction, so a rollback undoes both.
                    _logger.LogInfo(GetType(), "Transactional bulk load is supported ... creating new transaction for the insert and update taskes ...");
                    _dataProvider.BeginWork();
                }
                else
                {
                    // no transaction
                    _logger.LogInfo(GetType(), "Transactional bulk load is not supported ... performing bulk load without explicit transaction...");
                }

                // The same invoker serves both BulkLoad and UpdateTables.
                LoadDataTaskInvoker loadInvoker = new LoadDataTaskInvoker();

                try
                {
                    _logger.LogInfo(GetType(), "Starting bulk load ...");
                    BulkLoad(loadInvoker);
                }
                catch (ServiceStoppingException)
                {
                    throw;
                }
                catch (Exception e)
                {
                    throw new MQ2StagingException("Error while bulk loading data ...", e);
                }

                // Without transactional bulk insert, the rows are already written before this
                // transaction begins, so a later rollback undoes only the update step.
                if (!_dataProvider.IsTransactionalBulkInsertSupported())
                {
                    _logger.LogInfo(GetType(), "Transactional bulk load not supported ... Creating new transaction for the update taskes ...");
                    _dataProvider.BeginWork();

                }

                try
                {
                    _logger.LogInfo(GetType(), "Starting data update ...");
                    UpdateTables(loadInvoker);
                }
                catch (ServiceStoppingException)
                {
                    throw;
                }
                catch (Exception e)
                {
                    throw new MQ2StagingException("Error while performing update ...", e);
                }

                try
                {
                    _logger.LogInfo(GetType(), "Committing transaction ...");
                    // The commit covers the update step and, when transactional bulk insert is
                    // supported, the bulk load as well.
                    _dataProvider.CommitWork();
                }
                catch (Exception e)
                {
                    throw new MQ2StagingException("Could not commit transaction ...", e);
                }

                // Messages are confirmed only after a successful commit. Errors from the Confirm
                // call are caught inside ConfirmMessages and turned into a confirm retry, so they
                // do not reach the rollback below.
                ConfirmMessages(messageCorrelDataList);

                return mappedRecordCount;

            }
            catch (ThreadInterruptedException)
            {
                // Every catch follows the same order: log with a message id, roll back, delay the
                // received messages, then rethrow.
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                logger.LogInfo(GetType(), "MQ2Warehouse package interrupted ... ", (Int32)ReportingMessageId.ETLAGENT_SERVICE_STOPPED_BY_USER);

                RollbackDatabaseWork();
                DelayMessages(messageCorrelDataList);

                throw;
            }
            catch (ServiceStoppingException e)
            {
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                // Logged as info rather than as an error, with the stopped-by-user message id.
                logger.LogInfo(GetType(), e.Message, (Int32)ReportingMessageId.ETLAGENT_SERVICE_STOPPED_BY_USER);

                RollbackDatabaseWork();
                DelayMessages(messageCorrelDataList);

                throw;
            }
            catch (MQ2StagingException e)
            {
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                // Logs the stage message from the wrapper, with the inner exception as the cause.
                logger.LogError(GetType(), e.Message, e.InnerException, (Int32)ReportingMessageId.ETLAGENT_TASK_FAILED);

                RollbackDatabaseWork();
                DelayMessages(messageCorrelDataList);

                throw;
            }
            catch (Exception e)
            {
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                // Catches failures that no stage wrapped, such as the version query or opening the
                // connection.
                logger.LogError(GetType(), "An exception occured in data task ... ", e, (Int32)ReportingMessageId.ETLAGENT_TASK_FAILED);

                RollbackDatabaseWork();
                DelayMessages(messageCorrelDataList);

                throw;
            }
            finally
            {
                // Runs on every exit from the try. A close failure is only logged, so it does not
                // replace the exception being rethrown.
                try
                {
                    _logger.LogMemory(GetType(), "After preparing staging data task ... ");
                    _dataProvider.CloseConnection();
                }
                catch (Exception e)
                {
                    _logger.LogError(GetType(), "Could not close connection to staging database", e);
                }
            }
        }

        /// <summary>
        /// Also called when no transaction was begun, for example after a receive error. Failures
        /// are only logged, so the caller can still delay the messages and rethrow the original
        /// exception.
        /// </summary>
        private void RollbackDatabaseWork()
        {
            try
            {
                _dataProvider.RollbackWork();
            }
            catch (Exception e)
            {
                _logger.LogError(GetType(), "Could not rollback work ... ", e);
            }
        }

        /// <summary>
        /// Acknowledges the processed messages; if Confirm throws, the receiver is asked to set up
        /// a confirm retry instead.
        /// </summary>
        private void ConfirmMessages(List<string> correlData)
        {
            try
            {
                _logger.LogInfo(GetType(), "Confirming messages ...");
                _receiver.Confirm(correlData);
            }
            catch (Exception)
            {
                _receiver.SetupConfirmRetry(correlData);
            }
        }

        /// <summary>
        /// Returns the messages for later processing; if Delay throws, a delay retry is set up
        /// instead. correlData is null when the failure came before Receive filled it.
        /// </summary>
        private void DelayMessages(List<string> correlData)
        {
            try
            {
                _logger.LogInfo(GetType(), "Delaying all messages ...");
                _receiver.Delay(correlData);
            }
            catch (Exception)
            {
                _receiver.SetupDelayRetry(correlData);
            }
        }


        /// <summary>
        /// Runs the update step for each table, in the same parent-first order as BulkLoad. The
        /// last argument names the parent table: kc_batch_action for its direct children,
        /// status_kc_doc for document fields and pages, and batch_edit for the change details.
        /// </summary>
        private void UpdateTables(LoadDataTaskInvoker loadInvoker)
        {
            loadInvoker.Update(new LoadKcBatchAction(), _dataProvider, t_kc_batch_action);
            loadInvoker.Update(new LoadBatchField(), _dataProvider, t_batch_field, t_kc_batch_action.TableName);
            loadInvoker.Update(new LoadFolder(), _dataProvider, t_folder, t_kc_batch_action.TableName);
            loadInvoker.Update(new LoadStatusKcDoc(), _dataProvider, t_status_kc_doc, t_kc_batch_action.TableName);
            loadInvoker.Update(new LoadStatusKcDocField(), _dataProvider, t_status_kc_doc_field, t_status_kc_doc.TableName);
            loadInvoker.Update(new LoadStatusKcDocPage(), _dataProvider, t_status_kc_doc_page, t_status_kc_doc.TableName);

            loadInvoker.Update(new LoadBatchEdit(), _dataProvider, t_batch_edit);
            loadInvoker.Update(new LoadChangeDetailsBatchAct(), _dataProvider, t_change_details_batch_act, t_batch_edit.TableName);
            loadInvoker.Update(new LoadChangeDetailsFolderAct(), _dataProvider, t_change_details_folder_act, t_batch_edit.TableName);
            loadInvoker.Update(new LoadChangeDetailsDocAct(), _dataProvider, t_change_details_doc_act, t_batch_edit.TableName);
            loadInvoker.Update(new LoadChangeDetailsPageAct(), _dataProvider, t_change_details_page_act, t_batch_edit.TableName);
            loadInvoker.Update(new LoadChangeDetailsGeneralAct(), _dataProvider, t_change_details_general_act, t_batch_edit.TableName);
            
            // Admin actions and workstations have no parent table, so they pass their own table
            // name; both use wrapped Ex loaders.
            loadInvoker.Update(new LoadAdminActionEx(new LoadAdminAction()), _dataProvider, t_admin_action, t_admin_action.TableName);

            loadInvoker.Update(new LoadWorkstationEx(new LoadWorkstation()), _dataProvider, t_workstations, t_workstations.TableName);
        }


        /// <summary>
        /// Writes each static table through its loader, parents before children: kc_batch_action
        /// before batch_field, folder and status_kc_doc; status_kc_doc before its fields and pages;
        /// batch_edit before its change details.
        /// </summary>
        private void BulkLoad(LoadDataTaskInvoker loadInvoker)
        {
            loadInvoker.Load(new LoadKcBatchAction(), _dataProvider, t_kc_batch_action);
            loadInvoker.Load(new LoadBatchField(), _dataProvider, t_batch_field);
            loadInvoker.Load(new LoadFolder(), _dataProvider, t_folder);
            loadInvoker.Load(new LoadStatusKcDoc(), _dataProvider, t_status_kc_doc);
            loadInvoker.Load(new LoadStatusKcDocField(), _dataProvider, t_status_kc_doc_field);
            loadInvoker.Load(new LoadStatusKcDocPage(), _dataProvider, t_status_kc_doc_page);

            loadInvoker.Load(new LoadBatchEdit(), _dataProvider, t_batch_edit);
            loadInvoker.Load(new LoadChangeDetailsBatchAct(), _dataProvider, t_change_details_batch_act);
            loadInvoker.Load(new LoadChangeDetailsFolderAct(), _dataProvider, t_change_details_folder_act);
            loadInvoker.Load(new LoadChangeDetailsDocAct(), _dataProvider, t_change_details_doc_act);
            loadInvoker.Load(new LoadChangeDetailsPageAct(), _dataProvider, t_change_details_page_act);
            loadInvoker.Load(new LoadChangeDetailsGeneralAct(), _dataProvider, t_change_details_general_act);
            // Admin actions are loaded through the plain loader here, while UpdateTables wraps it
            // in LoadAdminActionEx.
            loadInvoker.Load(new LoadAdminAction(), _dataProvider, t_admin_action);

            // workstations
            // t_worksations has already been filtered to only contain new workstations (is_dupl = N)
            loadInvoker.Load(new LoadWorkstationEx(new LoadWorkstation()), _dataProvider, t_workstations);
        }


        /// <summary>
        /// Turns the received DTOs into rows of the static tables. It reads the current maximum
        /// keys, marks ids already stored in the database as duplicates through a bulk-copied id
        /// table, then maps each new record: it assigns surrogate keys, links children to their
        /// parents and adds a workstation row. For example, if the largest kc_batch_action_key is
        /// 41, the first new batch action gets 42. An empty id throws and aborts the whole run.
        /// </summary>
        private void MapData(IUtil util, List<object> receivedData)
        {
            MapDataTaskInvoker mapInvoker = new MapDataTaskInvoker();
            // Incremented at the end of the loop body, so duplicates skipped by continue are not
            // counted, while unknown types are.
            Int32 i = 0;

            // Skip sets: first filled with ids already in the staging database, then with each id
            // as it is mapped, so an id repeated within the same batch is skipped as well.
            HashSet<String> mappedKcBatchActions = new HashSet<string>();
            HashSet<String> mappedBatchEdits = new HashSet<string>();
            HashSet<String> mappedAdminActions = new HashSet<string>();

            // Null-replacement function for the max queries: ISNULL for the SQL provider and NVL
            // otherwise, so an empty table yields 0.
            String isnull = "";
            if (_dataProvider is SqlDataProvider)
            {
                isnull = "ISNULL";
            }
            else
            {
                isnull = "NVL";
            }

            _logger.LogInfo(GetType(), "Getting keys ... ");
            // Each counter holds the last key in use, and each new record gets ++counter.
            Int32 kcBatchActionKey = _dataProvider.ExecuteScalarInt(String.Format("select {0}(max(kc_batch_action_key),0) from kc_batch_action", isnull));
            // Document keys are counted across all batch actions in this run.
            Int32 statusKeyKey = _dataProvider.ExecuteScalarInt(String.Format("select {0}(max(status_kc_doc_key),0) from status_kc_doc", isnull));
            Int32 batchEditKey = _dataProvider.ExecuteScalarInt(String.Format("select {0}(max(batch_edit_key),0) from batch_edit", isnull));

            _logger.LogInfo(GetType(), "Checking duplicates ... ");

            // Bulk-copy source built from the received objects; it fills existing_id_values, whose
            // existing_record_id column the duplicate queries join on.
            SessionIdReader idReader = new SessionIdReader(receivedData);

            _logger.LogInfo(GetType(), "Truncating existing id values table ... ");
            // Emptied first so that ids left from an earlier run cannot mark records as
            // duplicates.
            _dataProvider.TruncateTable("existing_id_values");

            _dataProvider.ExecuteBulkCopyTask("existing_id_values", idReader);
            idReader.Close();
            idReader.Dispose();

            // Each query joins one target table to the uploaded ids, and the matching ids go into
            // that type's skip set.
            String query = "select distinct existing_record_id from kc_batch_action, existing_id_values where kc_batch_action_id = existing_record_id";
            AddDuplicates(mappedKcBatchActions, query);

            query = "select distinct existing_record_id from batch_edit, existing_id_values where batch_edit_id = existing_record_id";
            AddDuplicates(mappedBatchEdits, query);

            query = "select distinct existing_record_id from admin_action, existing_id_values where admin_action_id = existing_record_id";
            AddDuplicates(mappedAdminActions, query);

            _logger.LogInfo(GetType(), "Truncating existing id values table ... ");
            // Emptied again once the three skip sets are built.
            _dataProvider.TruncateTable("existing_id_values");

            // A single summary warning when the database already holds any of the ids; the loop
            // below also warns for each skipped record.
            if (mappedKcBatchActions.Count > 0 || mappedBatchEdits.Count > 0 || mappedAdminActions.Count > 0)
            {
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                logger.LogWarning(GetType(), "Duplicate messages found. The records will be discarded.", (Int32)ReportingMessageId.ETLAGENT_DUPLICATE_RECORD);
            }

            // BeginLoadData suspends notifications, index maintenance and constraints while rows
            // are added; the EndLoadData calls after the loop turn them back on.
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

            foreach (Object obj in receivedData)
            {
                // should we bail out ?
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    // Checked before each object, so a stop request ends mapping partway through;
                    // Execute then rolls back and delays the messages.
                    throw new ServiceStoppingException();
                }

                // the received objects can be either KcBatchAction, BatchEdit or AdminAction
                if (obj is IKcBatchAction)
                {
                    IKcBatchAction kcBatchAction = (IKcBatchAction)obj;

                    // ensure parent key is preset
                    if (String.IsNullOrEmpty(kcBatchAction.KcBatchActionId.Trim()))
                    {
                        // A blank id aborts the whole run: Execute wraps this as a mapping error
                        // and delays every received message.
                        throw new Exception("Cannot import data because the batch action Id is empty");
                    }


                    // Ids already in the database, or already mapped in this batch, are skipped;
                    // no key is used and i is not incremented.
                    if (mappedKcBatchActions.Contains(kcBatchAction.KcBatchActionId))
                    {
                        // Duplicate actions are ignored. This can happen if the same message is sent twice by Capture, or on a resend of a message that was partially
                        // received due to a failure at the receiver side. (Once a message is received it is removed from the gateway source queue and cannot be received twice)
                        ILogger logger = LogRegistry.GetLoggerInstanceEx();
                        logger.LogWarning(GetType(), "Duplicate batch actions found. The records will be discarded.", (Int32)ReportingMessageId.ETLAGENT_DUPLICATE_RECORD);
                        _logger.LogWarning(GetType(), "Duplicate batch action found id={0} ... The record will be discarded", kcBatchAction.KcBatchActionId);
                        continue;
                    }

                    // The key is assigned only after the duplicate check, so skipped records use
                    // up no numbers; two new actions around a skipped duplicate get, for example,
                    // 42 and 43.
                    kcBatchAction.KcBatchActionKey = ++kcBatchActionKey;
                    mappedKcBatchActions.Add(kcBatchAction.KcBatchActionId);


                    // Each mapped record also produces a workstation row from its site and machine
                    // name, with call info naming the source record.
                    IWorkstation ws = new Workstation();
                    ws.SiteName = kcBatchAction.SessionSiteName;
                    ws.MachineName = kcBatchAction.SessionMachineName;
                    ws.CallDate = kcBatchAction.SessionEndDatetime;
                    ws.CallInfo = "Batch action " + kcBatchAction.KcBatchActionId;
                    mapInvoker.Execute(new MapWorkstationEx(ws, util), ref t_workstations);

                    // map the batch action in his original firm
                    mapInvoker.Execute(new MapKcBatchAction(kcBatchAction, util), ref t_kc_batch_action);

                    foreach (IBatchField batchField in kcBatchAction.GetBatchFieldList())
                    {
                        // Children carry both the parent's id as alternate key and its new
                        // surrogate key; kcBatchActionKey has already been incremented, so it
                        // holds the current parent's key.
                        batchField.ParentAltKey = kcBatchAction.KcBatchActionId;
                        batchField.KcBatchActionKey = kcBatchActionKey;
                        mapInvoker.Execute(new MapBatchField(batchField, util), ref t_batch_field);
                    }

                    foreach (IFolder folder in kcBatchAction.GetFolderList())
                    {
                        folder.ParentAltKey = kcBatchAction.KcBatchActionId;
                        folder.KcBatchActionKey = kcBatchActionKey;
                        mapInvoker.Execute(new MapFolder(folder, util), ref t_folder);
                    }

                    foreach (IStatusKcDoc statusKcDoc in kcBatchAction.GetStatusKcDocList())
                    {
                        // Documents get a fresh GUID as id, because their fields and pages link to
                        // it through ParentAltKey.
                        statusKcDoc.StatusKcDocId = Guid.NewGuid().ToString();
                        statusKcDoc.ParentAltKey = kcBatchAction.KcBatchActionId;
                        statusKcDoc.KcBatchActionKey = kcBatchActionKey;
                        // For example, if the largest status_kc_doc_key is 100, the first two
                        // documents in this run get 101 and 102, even when they belong to
                        // different batch actions.
                        statusKcDoc.StatusKcDocKey = ++statusKeyKey;
                        mapInvoker.Execute(new MapStatusKcDoc(statusKcDoc, util), ref t_status_kc_doc);


                        foreach (IStatusKcDocField field in statusKcDoc.GetStatusKcDocFieldList())
                        {
                            field.ParentAltKey = statusKcDoc.StatusKcDocId;
                            // statusKeyKey holds the current document's key at this point.
                            field.StatusKcDocKey = statusKeyKey;
                            mapInvoker.Execute(new MapStatusKcDocField(field, util), ref t_status_kc_doc_field);
                        }

                        foreach (IStatusKcDocPage page in statusKcDoc.GetStatusKcDocPageList())
                        {
                            page.ParentAltKey = statusKcDoc.StatusKcDocId;
                            page.StatusKcDocKey = statusKeyKey;
                            mapInvoker.Execute(new MapStatusKcDocPage(page, util), ref t_status_kc_doc_page);
                        }
                    }
                }
                else if (obj is IBatchEdit)
                {
                    IBatchEdit batchEdit = (IBatchEdit)obj;

                    // ensure identity is preset
                    if (String.IsNullOrEmpty(batchEdit.BatchEditId.Trim()))
                    {
                        throw new Exception("Cannot import data because the batch edit Id is empty");
                    }

                    if (mappedBatchEdits.Contains(batchEdit.BatchEditId))
                    {
                        // Duplicate edits are ignored. This can happen if the same message is sent twice by Capture, or on a resend of a message that was partially
                        // received due to a failure at the receiver side. (Once a message is received it is removed from the gateway source queue and cannot be received twice)
                        ILogger logger = LogRegistry.GetLoggerInstanceEx();
                        logger.LogWarning(GetType(), "Duplicate batch edits found. The records will be discarded.", (Int32)ReportingMessageId.ETLAGENT_DUPLICATE_RECORD);
                        _logger.LogWarning(GetType(), "Duplicate batch edit found id={0} ... The record will be discarded", batchEdit.BatchEditId);
                        continue;
                    }

                    batchEdit.BatchEditKey = ++batchEditKey;
                    mappedBatchEdits.Add(batchEdit.BatchEditId);


                    // Falls back to the current time when the edit has no change details;
                    // otherwise it ends as the ActionDatetime of the last detail visited, and page
                    // acts are visited last.
                    DateTime actionDatetime = DateTime.Now;

                    // map subordinate objects of the batch edit
                    foreach (IChangeDetailsBatchAct batchAct in batchEdit.GetChangeDetailsBatchActList())
                    {
                        actionDatetime = batchAct.ActionDatetime;
                        batchAct.ParentAltKey = batchEdit.BatchEditId;
                        batchAct.BatchEditKey = batchEditKey;
                        mapInvoker.Execute(new MapChangeDetailsBatchAct(batchAct, util), ref t_change_details_batch_act);
                    }

                    foreach (IChangeDetailsFolderAct folderAct in batchEdit.GetChangeDetailsFolderActList())
                    {
                        actionDatetime = folderAct.ActionDatetime;
                        folderAct.ParentAltKey = batchEdit.BatchEditId;
                        folderAct.BatchEditKey = batchEditKey;
                        mapInvoker.Execute(new MapChangeDetailsFolderAct(folderAct, util), ref t_change_details_folder_act);
                    }

                    foreach (IChangeDetailsDocAct docAct in batchEdit.GetChangeDetailsDocActList())
                    {
                        actionDatetime = docAct.ActionDatetime;
                        docAct.ParentAltKey = batchEdit.BatchEditId;
                        docAct.BatchEditKey = batchEditKey;
                        mapInvoker.Execute(new MapChangeDetailsDocAct(docAct, util), ref t_change_details_doc_act);
                    }

                    foreach (IChangeDetailsGeneralAct generalAct in batchEdit.GetChangeDetailsGeneralActList())
                    {
                        actionDatetime = generalAct.ActionDatetime;
                        generalAct.ParentAltKey = batchEdit.BatchEditId;
                        generalAct.BatchEditKey = batchEditKey;
                        mapInvoker.Execute(new MapChangeDetailsGeneralAct(generalAct, util), ref t_change_details_general_act);
                    }

                    foreach (IChangeDetailsPageAct pageAct in batchEdit.GetChangeDetailsPageActList())
                    {
                        actionDatetime = pageAct.ActionDatetime;
                        pageAct.ParentAltKey = batchEdit.BatchEditId;
                        pageAct.BatchEditKey = batchEditKey;
                        mapInvoker.Execute(new MapChangeDetailsPageAct(pageAct, util), ref t_change_details_page_act);
                    }

                    // Set before MapBatchEdit, so the edit row carries the derived time.
                    batchEdit.ActionDatetime = actionDatetime;
                    mapInvoker.Execute(new MapBatchEdit(batchEdit, util), ref t_batch_edit);

                    IWorkstation ws = new Workstation();
                    ws.SiteName = batchEdit.SessionSiteName;
                    ws.MachineName = batchEdit.SessionMachineName;
                    // The workstation call date for an edit is the same derived time.
                    ws.CallDate = actionDatetime;
                    ws.CallInfo = "Batch edit " + batchEdit.BatchEditId;
                    mapInvoker.Execute(new MapWorkstationEx(ws, util), ref t_workstations);
                }
                else if (obj is IAdminAction)
                {
                    IAdminAction adminAction = (IAdminAction)obj;

                    // ensure identity is preset
                    if (String.IsNullOrEmpty(adminAction.AdminActionId.Trim()))
                    {
                        throw new Exception("Cannot import data because the admin action Id is empty");
                    }

                    if (mappedAdminActions.Contains(adminAction.AdminActionId))
                    {
                        // Duplicate admin actions are ignored. This can happen if the same message is sent twice by Capture, or on a resend of a message that was partially
                        // received due to a failure at the receiver side. (Once a message is received it is removed from the gateway source queue and cannot be received twice)
                        ILogger logger = LogRegistry.GetLoggerInstanceEx();
                        logger.LogWarning(GetType(), "Duplicate admin actions found. The records will be discarded.", (Int32)ReportingMessageId.ETLAGENT_DUPLICATE_RECORD);
                        _logger.LogWarning(GetType(), "Duplicate admin action found id={0} ... The record will be discarded", adminAction.AdminActionId);
                        continue;
                    }

                    // Admin actions get no surrogate key here; only the id is recorded, for the
                    // duplicate check.
                    mappedAdminActions.Add(adminAction.AdminActionId);

                    mapInvoker.Execute(new MapAdminAction(adminAction, util), ref t_admin_action);

                    IWorkstation ws = new Workstation();
                    ws.SiteName = adminAction.ActionSiteName;
                    ws.MachineName = adminAction.ActionMachineName;
                    ws.CallDate = adminAction.ActionDatetime;
                    ws.CallInfo = "Admin action " + adminAction.AdminActionId;
                    mapInvoker.Execute(new MapWorkstationEx(ws, util), ref t_workstations);
                }
                else
                {
                    // Null or unknown objects are logged and skipped, but they still count toward
                    // i.
                    _logger.LogError(GetType(), "Unknown XML type " + (obj == null ? "null" : obj.GetType().FullName) + " - ignoring record ...");
                }

                // commit every 1000 mapped records
                // but  only if single threaded mapping ... otherwise we might have plenty of threads acting on the same
                // data table object
                if (++i % 1000 == 0)
                {
                    // Runs at i = 1000, 2000 and so on, marking the rows mapped so far as
                    // unchanged and logging progress.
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
                    _logger.LogInfo(GetType(), "{0} messages mapped ...", i.ToString());
                }
            }


            // Final accept for the rows mapped since the last multiple of 1000.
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

            // Ending load mode re-enables constraints, such as the workstation primary key; a
            // violation raises an exception here, which Execute reports as a mapping error.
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
            t_change_details_general_act.EndLoadData();
            t_workstations.EndLoadData();
            t_admin_action.EndLoadData();

            // The total excludes skipped duplicates but includes unknown objects.
            _logger.LogInfo(GetType(), "Total {0} messages mapped ...", i.ToString());
        }

        /// <summary>
        /// Adds each existing_record_id that the query returns to the given skip set; an id
        /// returned more than once is stored once.
        /// </summary>
        private void AddDuplicates(HashSet<String> mappedRecords, String query)
        {
            IDataReader reader = _dataProvider.Select(query);

            while (reader.Read())
            {
                // The value is read as a string, so the query must return a text column named
                // existing_record_id.
                string record = reader.GetString(reader.GetOrdinal("existing_record_id"));
                if (!mappedRecords.Contains(record))
                {
                    mappedRecords.Add(record);
                }
            }

            reader.Close();
            reader.Dispose();
        }


        /// <summary>
        /// Removes all rows from every static table so the next Execute starts empty; the columns,
        /// the workstation primary key and the removed is_dupl column stay as set by the
        /// constructor.
        /// </summary>
        public void Cleanup()
        {
            t_kc_batch_action.Clear();
            t_batch_field.Clear();
            t_folder.Clear();
            t_status_kc_doc.Clear();
            t_status_kc_doc_page.Clear();
            t_status_kc_doc_field.Clear();
            t_batch_edit.Clear();
            t_change_details_batch_act.Clear();
            t_change_details_folder_act.Clear();
            t_change_details_doc_act.Clear();
            t_change_details_page_act.Clear();
            t_change_details_general_act.Clear();
            t_workstations.Clear();
            t_admin_action.Clear();

            GC.Collect(3);
        }

    }
}
