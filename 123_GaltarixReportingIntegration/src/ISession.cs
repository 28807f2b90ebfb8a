/*
 * Opens, creates or resumes a batch, each call returning an IBatchSession. The Timed variants take
 * an explicit DateTime, and ResumeBatch takes a summary string. Logon, Logoff and GetEditSession
 * apply at session level.
 */
namespace Galtarix.Reporting.Integration
{
	public interface ISession
	{
		IBatchSession OpenBatch(IBatchInfo batch, ISessionType sessType);
		IBatchSession OpenBatchTimed(IBatchInfo batch, System.DateTime when, ISessionType sessType);
		IBatchSession CreateBatch(IBatchInfo batch, ISessionType sessType);
		IBatchSession CreateBatchTimed(IBatchInfo batch, System.DateTime when, ISessionType sessType);
		IBatchSession ResumeBatch(string batchSummaryString);
		IEdit GetEditSession();
        void Logon(string userId, string userName, bool isLogonSuccessful);
        void Logoff();
    }
}
