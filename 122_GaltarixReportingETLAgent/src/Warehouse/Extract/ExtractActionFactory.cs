/*
 * Builds the extract tasks for one ETL run, each returned as an IExtractDataTask, from one of two
 * sources chosen by which constructor was used. With the first constructor no ReceiveWSADataTask
 * is held, so every Create method builds a task over the staging and warehouse providers and, for
 * three kinds, the bulk staging provider. With the second constructor each Create method instead
 * wraps the matching t_ field already held by the ReceiveWSADataTask, then sets that field to null
 * on the shared task. So in that mode each Create method hands over its received data once, and a
 * later call wraps null.
 */
using Galtarix.Reporting.ETLAgent.Staging;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.Warehouse.Extract.WSA;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// Holds the providers, job key and configuration for all created tasks; whether
    /// _receiveWSATask is null is the only switch between the two modes.
    /// </summary>
    internal class ExtractActionFactory
    {
        private IDBMSProvider _stagingProvider;
        private IDBMSProvider _whProvider;
        /// <summary>
        /// Set only by the first constructor; the second leaves it null.
        /// </summary>
        private IDBMSProvider _bulkStagingProvider;

        private int _etlJobKey;
        private IConfiguration _config;
        /// <summary>
        /// Set only by the second constructor and returned by GetWSAReceiveTask, so callers see its
        /// fields after the Create methods have cleared them.
        /// </summary>
        private ReceiveWSADataTask _receiveWSATask;

        /// <summary>
        /// Database mode: no received task is held, so every Create method takes its first branch.
        /// </summary>
        public ExtractActionFactory(IDBMSProvider stagingProvider, IDBMSProvider whProvider, IDBMSProvider bulkStagingProvider,  int etlJobKey, IConfiguration config)
        {
            _stagingProvider = stagingProvider;
            _whProvider = whProvider;
            _etlJobKey = etlJobKey;
            _config = config;
            _bulkStagingProvider = bulkStagingProvider;
        }

        /// <summary>
        /// Returns null when the first constructor was used.
        /// </summary>
        public ReceiveWSADataTask GetWSAReceiveTask()
        {
            return _receiveWSATask;
        }

        /// <summary>
        /// Received-data mode: every Create method takes its second branch. If receiveWSATask is
        /// null, the first branches run instead, and the three that pass _bulkStagingProvider pass
        /// null because it is never set here.
        /// </summary>
        public ExtractActionFactory(IDBMSProvider stagingProvider, IDBMSProvider whProvider, ReceiveWSADataTask receiveWSATask, int etlJobKey, IConfiguration config)
        {
            _stagingProvider = stagingProvider;
            _whProvider = whProvider;
            _etlJobKey = etlJobKey;
            _config = config;
            _receiveWSATask = receiveWSATask;
        }

        /// <summary>
        /// The database branch passes -1 where the status tasks pass _etlJobKey, and it passes the
        /// configured ETL batch size; the received branch wraps t_kc_batch_action.
        /// </summary>
        public IExtractDataTask CreateExtractKCBatchAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractKCBatchAction(_stagingProvider, _whProvider, _bulkStagingProvider, -1, _config.GetETLBatchSize());
            }
            else
            {
                ExtractKCBatchActionWSA KCBatchActionWSA = new ExtractKCBatchActionWSA(_receiveWSATask.t_kc_batch_action);
                // Cleared after wrapping so the shared task no longer holds this data; calling
                // this method again in this mode wraps null.
                _receiveWSATask.t_kc_batch_action = null;
                return KCBatchActionWSA;
            }
        }
        /// <summary>
        /// In database mode the document, page and field status tasks take only the staging
        /// provider and the job key.
        /// </summary>
        public IExtractDataTask CreateExtractStatusKcDoc()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractStatusKcDoc(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractStatusKcDocWSA KcDocWSA = new ExtractStatusKcDocWSA(_receiveWSATask.t_status_kc_doc);
                _receiveWSATask.t_status_kc_doc = null;
                return KcDocWSA;
            }
        }
        public IExtractDataTask CreateExtractStatusKcDocPage()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractStatusKcDocPage(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractStatusKcDocPageWSA KcDocPageWSA = new ExtractStatusKcDocPageWSA(_receiveWSATask.t_status_kc_doc_page);
                _receiveWSATask.t_status_kc_doc_page = null;
                return KcDocPageWSA;
            }
        }
        public IExtractDataTask CreateExtractStatusKcDocField()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractStatusKcDocField(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractStatusKcDocFieldWSA ExtractStatusKcDocFieldWSA1 = new ExtractStatusKcDocFieldWSA(_receiveWSATask.t_status_kc_doc_field);
                _receiveWSATask.t_status_kc_doc_field = null;
                return ExtractStatusKcDocFieldWSA1;
            }
        }
        /// <summary>
        /// Same pattern for batch fields, using t_batch_field.
        /// </summary>
        public IExtractDataTask CreateExtractBatchFielfField()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractBatchField(_stagingProvider, _etlJobKey);
            }
            else 
            {
                ExtractBatchFieldWSA BatchFieldWSA = new ExtractBatchFieldWSA(_receiveWSATask.t_batch_field);
                _receiveWSATask.t_batch_field = null;
                return BatchFieldWSA;
            }
        }
        /// <summary>
        /// Like the KC batch action branch, it passes -1 in place of the job key plus the
        /// configured batch size, with the warehouse and bulk staging providers.
        /// </summary>
        public IExtractDataTask CreateExtractBatchEdit()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractBatchEdit(_stagingProvider, _whProvider, _bulkStagingProvider, -1, _config.GetETLBatchSize());
            }
            else
            {
                ExtractBatchEditWSA ExtractBatchEditWSA1 = new ExtractBatchEditWSA(_receiveWSATask.t_batch_edit);
                _receiveWSATask.t_batch_edit = null;
                return ExtractBatchEditWSA1;
            }
        }
        /// <summary>
        /// The four change-detail methods follow the same pattern over the batch, document, page
        /// and general t_change_details_ fields.
        /// </summary>
        public IExtractDataTask CreateExtractExtractChangeDetailBatchAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractChangeDetailBatchAction(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractChangeDetailBatchActionWSA ExtractChangeDetailBatchActionWSA1 = new ExtractChangeDetailBatchActionWSA(_receiveWSATask.t_change_details_batch_act);
                _receiveWSATask.t_change_details_batch_act = null;
                return ExtractChangeDetailBatchActionWSA1;
            }
        }
        public IExtractDataTask CreateExtractExtractChangeDetailDocAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractChangeDetailDocAction(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractChangeDetailDocActionWSA ExtractChangeDetailDocActionWSA1 = new ExtractChangeDetailDocActionWSA(_receiveWSATask.t_change_details_doc_act);
                _receiveWSATask.t_change_details_doc_act = null;
                return ExtractChangeDetailDocActionWSA1;
            }
        }
        public IExtractDataTask CreateExtractExtractChangeDetailPageAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractChangeDetailPageAction(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractChangeDetailPageActionWSA ExtractChangeDetailPageActionWSA1 = new ExtractChangeDetailPageActionWSA(_receiveWSATask.t_change_details_page_act);
                _receiveWSATask.t_change_details_page_act = null;
                return ExtractChangeDetailPageActionWSA1;
            }        
        }
        public IExtractDataTask CreateExtractExtractChangeDetailGenAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractChangeDetailGenAction(_stagingProvider, _etlJobKey);
            }
            else
            {
                ExtractChangeDetailGenActionWSA ExtractChangeDetailGenActionWSA1 = new ExtractChangeDetailGenActionWSA(_receiveWSATask.t_change_details_general_act);
                _receiveWSATask.t_change_details_general_act = null;
                return ExtractChangeDetailGenActionWSA1;
            }        
        }
        /// <summary>
        /// Unlike the other two builders that take the bulk provider, the database branch passes
        /// _etlJobKey rather than -1.
        /// </summary>
        public IExtractDataTask CreateExtractAdminAction()
        {
            if (_receiveWSATask == null)
            {
                return new ExtractAdminAction(_stagingProvider, _whProvider, _bulkStagingProvider, _etlJobKey, _config.GetETLBatchSize());
            }
            else
            {
                ExtractAdminActionWSA ExtractAdminActionWSA1 = new ExtractAdminActionWSA(_receiveWSATask.t_admin_action);
                _receiveWSATask.t_admin_action = null;
                return ExtractAdminActionWSA1;
            }
        }
    }
}
