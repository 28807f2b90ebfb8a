using Galtarix.Reporting.Integration.DataLayer;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    /// <summary>
    /// Creates each DTO behind its interface, so callers depend only on the interfaces. Every call
    /// returns a new, unshared instance.
    /// </summary>
    public class DTOFactory
    {
        #region Methods

        /// <summary>
        /// Creates an instance of IAdminAction.
        /// </summary>
        /// <returns>An IAdminAction reference.</returns>
        public IAdminAction CreateAdminAction()
        {
            return new AdminAction();
        }

        /// <summary>
        /// Creates an instance of IBatchEdit.
        /// </summary>
        /// <returns>An IBatchEdit reference.</returns>
        public IBatchEdit CreateBatchEdit()
        {
            // The new object starts with the field defaults (-1 keys, flags false) until its
            // properties are assigned.
            return new BatchEdit();
        }

        /// <summary>
        /// Creates an instance of IBatchField.
        /// </summary>
        /// <returns>An IBatchField reference.</returns>
        public IBatchField CreateBatchField()
        {
            return new BatchField();
        }
        /// <summary>
        /// Creates an instance of IChangeDetailsBatchAct.
        /// </summary>
        /// <returns>An IChangeDetailsBatchAct reference.</returns>
        public IChangeDetailsBatchAct CreateChangeDetailsBatchAct()
        {
            return new ChangeDetailsBatchAct();
        }

        /// <summary>
        /// Creates an instance of IChangeDetailsDocAct.
        /// </summary>
        /// <returns>An IChangeDetailsDocAct reference.</returns>
        public IChangeDetailsDocAct CreateChangeDetailsDocAct()
        {
            return new ChangeDetailsDocAct();
        }

        /// <summary>
        /// Creates an instance of IChangeDetailsFolderAct.
        /// </summary>
        /// <returns>An IChangeDetailsFolderAct reference.</returns>
        public IChangeDetailsFolderAct CreateChangeDetailsFolderAct()
        {
            return new ChangeDetailsFolderAct();
        }

        /// <summary>
        /// Creates an instance of IChangeDetailsGeneralAct.
        /// </summary>
        /// <returns>An IChangeDetailsGeneralAct reference.</returns>
        public IChangeDetailsGeneralAct CreateChangeDetailsGeneralAct()
        {
            return new ChangeDetailsGeneralAct();
        }

        /// <summary>
        /// Creates an instance of IChangeDetailsPageAct.
        /// </summary>
        /// <returns>An IChangeDetailsPageAct reference.</returns>
        public IChangeDetailsPageAct CreateChangeDetailsPageAct()
        {
            return new ChangeDetailsPageAct();
        }

        /// <summary>
        /// Creates an instance of IChangeDetailsFieldAct.
        /// </summary>
        /// <returns>An IChangeDetailsFieldAct reference.</returns>
        public IChangeDetailsFieldAct CreateChangeDetailsFieldAct()
        {
            return new ChangeDetailsFieldAct();
        }
        /// <summary>
        /// Creates an instance of IFolder.
        /// </summary>
        /// <returns>An IFolder reference.</returns>
        public IFolder CreateFolder()
        {
            return new Folder();
        }
        /// <summary>
        /// Creates an instance of IKcBatchAction.
        /// </summary>
        /// <returns>An IKcBatchAction reference.</returns>
        public IKcBatchAction CreateKcBatchAction()
        {
            return new KcBatchAction();
        }

        /// <summary>
        /// Creates an instance of IStatusKcDoc.
        /// </summary>
        /// <returns>An IStatusKcDoc reference.</returns>
        public IStatusKcDoc CreateStatusKcDoc()
        {
            return new StatusKcDoc();
        }

        /// <summary>
        /// Creates an instance of IStatusKcDocField.
        /// </summary>
        /// <returns>An IStatusKcDocField reference.</returns>
        public IStatusKcDocField CreateStatusKcDocField()
        {
            // Returns StatusKcDocField, whose keys default to -1 and whose flags are false, so
            // nothing is serialized until properties are set.
            return new StatusKcDocField();
        }

        /// <summary>
        /// Creates an instance of IStatusKcDocPage.
        /// </summary>
        /// <returns>An IStatusKcDocPage reference.</returns>
        public IStatusKcDocPage CreateStatusKcDocPage()
        {
            // Returns the concrete page type so that its XmlRoot and namespace apply when it is
            // serialized.
            return new StatusKcDocPage();
        }
        /// <summary>
        /// Creates an instance of IWorkstation.
        /// </summary>
        /// <returns>An IWorkstation reference.</returns>
        public IWorkstation CreateWorkstation()
        {
            // Returns the concrete Workstation rather than WorkstationBase, so the "wor" root
            // element is used.
            return new Workstation();
        }
        #endregion Methods
    }

}
