/*
 * Contract for a folder within a batch action, linked by KcBatchActionKey and ParentAltKey, with
 * its id and name.
 */
namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IFolder : IColumnInfo
    {
        #region Properties
        
        int FolderKey { get; set; }
        
        int KcBatchActionKey { get; set; }

        string ParentAltKey { get; set; }

        string FolderId { get; set; }

        string FolderName { get; set; }

        #endregion
    }
}
