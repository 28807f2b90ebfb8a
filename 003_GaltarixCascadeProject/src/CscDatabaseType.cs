/*
 * Names database kinds by int value, and most values carry several names. For example,
 * CscDatabaseSpreadsheet and CscFUZZYType both equal 0, and CscDatabaseCsv equals 4. Values 5 to 9
 * have no name. A switch can hold only one case per value, so labels such as SQL and CscSQL cannot
 * appear together.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscDatabaseType
	{
		CscFUZZYType = 0,
		CscFUZZYLocalType = 0,
		CscSQLType = 1,
		CscFUZZYRemoteType = 2,
		CscUndefinedType = 3,
		// Further names that callers use.
		CscAssociativeSearchType = 4,
		CscAssociativeSearch = CscAssociativeSearchType,
		cscDbTypeAss = CscAssociativeSearchType,
		SQL = CscSQLType,
		CscSQL = CscSQLType,
		cscDbTypeSQL = CscSQLType,
		CscLocalFUZZY = CscFUZZYLocalType,
		CscREMOTEFUZZY = CscFUZZYRemoteType,
		cscDatabaseTypeRemoteFuzzy = CscFUZZYRemoteType,
		cdbTypeRemoteFuzzySearch = CscFUZZYRemoteType,
		CscDatabaseCsv = CscAssociativeSearchType,
		cscUseTextFile = CscFUZZYLocalType,
		cscDatabaseFlat = CscFUZZYLocalType,
		cscDbTypeAcc = CscFUZZYLocalType,
		CscDatabaseTable = CscFUZZYLocalType,
		CscDatabaseSpreadsheet = CscFUZZYLocalType,
		cscDtXmlDatabase = CscFUZZYLocalType,
		eCSCStatEtranetLookup = CscFUZZYRemoteType,
		// Further names that callers use.
		cscDatabaseTypeDelimited = CscFUZZYLocalType,
		cscDatabaseTypeSQL = CscSQLType,
		/// <summary>
		/// Despite its wording, this name equals 4, the CscAssociativeSearchType value, not
		/// CscFUZZYLocalType or CscFUZZYRemoteType.
		/// </summary>
		cscDatabaseTypeFuzzySearch = CscAssociativeSearchType,
		cscDatabaseTypeODBC = 10
	}
}
