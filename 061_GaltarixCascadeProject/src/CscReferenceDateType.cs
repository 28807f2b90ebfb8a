/*
 * Reference date choices 0 and 1; cscDateToday and cscDateFix alias them with the same values.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	public enum CscReferenceDateType
	{

		CscReferenceDateToday = 0,

		CscReferenceDateFixDate = 1,
		// Further names that callers use.
		cscDateToday = CscReferenceDateToday,
		cscDateFix = CscReferenceDateFixDate
	}
}
