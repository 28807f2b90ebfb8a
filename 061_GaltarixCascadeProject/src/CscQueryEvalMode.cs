#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	/// <summary>
	/// These values are fixed numbers shared with native code, so don't renumber them.
	/// </summary>
	public enum CscQueryEvalMode
	{

		CscEvalMatchBoth = 0,

		CscEvalMatchQuery = 1,

		CscEvalMatchRecord = 2,
		// Further names that callers use.
		CscQueryModeFuzzyMetaphone = 3,
		EvalModeMedium = 4
	}
}
