namespace Galtarix.Cascade.Project
{
	/// <summary>
	///Specifies possible database connection states.
	/// </summary>
	public enum CscDatabaseConnectionState
	{
		/// <summary>
		/// Indicates that the state has not yet been set.
		/// </summary>
		CscUninitialized,

		/// <summary>
		/// Indicates that the connection succeeded.
		/// </summary>
		CscSuccess,

		/// <summary>
		/// Indicates that the connection failed.
		/// </summary>
		CscFaulted,

		/// <summary>
		/// Indicates that the connection is disabled.
		/// </summary>
		CscDisabled,
		// Further names that callers use.
		CscDatabaseConnectionNotConfigured = CscUninitialized,
		CscDatabaseConnectionEstablished = CscSuccess,
		CscDatabaseConnectionStateSucceeded = CscSuccess,
		CscDatabaseConnectionStateFailed = CscFaulted,
		eCscDatabaseOk = CscSuccess,
		eCscDatabaseError = CscFaulted,
		csdbConnectionValid = CscSuccess,
		csdbConnectionError = CscFaulted
	}
}
