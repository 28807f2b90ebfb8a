/*
 * Names the field types a database field can take. Aliases share values, so, for example,
 * FieldTypeUndefined and cscDBFieldTypeAddress both equal 0 and compare equal.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscDatabaseFieldType
	{
		CscDatabaseFieldTypeDefault,
		CscDatabaseFieldTypeDate,
		CscDatabaseFieldTypeNotOnDocument,
		// Further names that callers use.
		FieldTypeUndefined = CscDatabaseFieldTypeDefault,
		DatabaseFieldTypeInternal = CscDatabaseFieldTypeNotOnDocument,
		cscDBFieldTypeIgnore = CscDatabaseFieldTypeNotOnDocument,
		cscDatabaseSearchTextField = 3,
		cscDatabaseTextField = 4,
		cscDBFieldTypeAddress = CscDatabaseFieldTypeDefault,
		cdbFieldTypeNumber = 6
	}
}
