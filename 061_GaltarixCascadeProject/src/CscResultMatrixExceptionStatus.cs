#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	/// <summary>
	/// These numbers are shared with native code. None is -1 and there is no 0, so a zeroed value
	/// matches no member.
	/// </summary>
	public enum CscResultMatrixExceptionStatus
	{

		CscResultMatrixExceptionNone = -1,

		CscResultMatrixExceptionValid = 1,

		CscResultMatrixExceptionUnclassified = 2,
		// Further names that callers use.
		cscResultMatrixExceptionStatus_Accept = CscResultMatrixExceptionValid,
		// Further names that the designer (119) uses.
		cscMEST_OK = CscResultMatrixExceptionValid,
		cscMEST_Unsure = CscResultMatrixExceptionUnclassified
	}
}
