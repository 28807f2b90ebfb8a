namespace Galtarix.Cascade.Project
{
	public enum CscDatabaseType
	{
		/// <summary>
		/// CscFUZZYType and CscFUZZYLocalType share 0, so a switch on this enum cannot list both as
		/// cases.
		/// </summary>
		CscFUZZYType = 0,
		CscFUZZYLocalType = 0,
		CscSQLType = 1,
		CscFUZZYRemoteType = 2,
		CscUndefinedType = 3
	}
}
