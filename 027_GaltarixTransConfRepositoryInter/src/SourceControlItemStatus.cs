/*
 * Source control state of a project; OnServer and OutFromServer are aliases equal to
 * InSourceControl and CheckedOut.
 */
namespace Galtarix.TransConf.Repository.Interface
{
    public enum SourceControlItemStatus
    {
        NotInSourceControl,
        InSourceControl,
        CheckedOut,
        Unknown,
        OnServer = InSourceControl,
        OutFromServer = CheckedOut
    }
}
