/*
 * Kinds of lookup connection: values 0 to 3 are implicit, and 4 to 7 are set explicitly.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscDBLookupConnectionType
	{
		CscDBLookupNone,
		CscDBLookupAlternatives,
		CscDBLookupFuzzy,
		CscDBLookupSQL,
		// Further names that callers use.
		CscDBLookupAssociateSearch = 4,
		/// <summary>
		/// These aliases add no new values. Value 3 ends up with four names, so converting it back
		/// to a name may give any of them.
		/// </summary>
		CscDBLookupConnectionUndefined = CscDBLookupNone,
		CscDBLookupConnectionAlternatives = CscDBLookupAlternatives,
		CscDBLookupConnectionFuzzydb = CscDBLookupFuzzy,
		CscDBLookupConnectionSqlDatabase = CscDBLookupSQL,
		ADOLookup = CscDBLookupSQL,
		DBLookupRelationalDB = CscDBLookupSQL,
		CscDBLookupConnectionAssociateSearch = CscDBLookupAssociateSearch,
		// Further names that callers use.
		cscDBL_Sybase = 5,
		cscDBL_IBMDB2 = 6,
		cscDBL_Odbc = 7
	}
}
