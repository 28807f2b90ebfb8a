namespace Galtarix.Reporting.Integration
{
	public enum BatchEventTypes
	{
		Open = 1,
		Close,
	};
	
	//--------------------------------------------------
	public enum BatchState
	{
		/// <summary>
		/// Every state is a distinct power of two, so a bit mask can test several states.
		/// </summary>
		Ready =				2,
		InProgress =		4,
		InProgress2 =		512,
		Suspended =			8,
		Error =				32,
		Completed =			64,
		Reserved =			128,
		Deleted =			256,
		// The names under which the modules (088) close a batch: passed on, suspended, rejected.
		DS_CLOSED =			Ready,
		DS_SUSPENDED =		Suspended,
		DS_REJECTED =		Error,
		DS_ERROR =			Error,
		// The names under which the correction module (086) closes a batch in the reporting.
		BatchState_Ready =		Ready,
		BatchState_Suspended =	Suspended,
		BatchState_Error =		Error,
		BatchState_Completed =	Completed,
		// The names under which verification (040) closes a batch.
		E_DB_STATE_CLOSED =	Ready,
		E_DB_STATE_SUSPENDED =	Suspended,
		E_DB_STATE_ERROR =	Error,
		E_DB_STATE_DELETED =	Deleted,
	}
	
	//--------------------------------------------------
	public enum ConfirmActions
	{
		Confirm = 0,
		Delay0Min = 1,
		Delay1Min = 2,
		Delay4Min = 3,
		Delay15Min = 4,
		Delay1Hour = 5,
		Reject = 6,
	};
}
