/*
 * Weighting modes numbered 0 to 4; csc_qw_User aliases CscWeightEvalUserDef, so it equals 3.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	public enum CscQueryWeighEval
	{

		CscWeightEvalUniform = 0,

		CscWeightEvalSlen = 1,

		CscWeightEvalSlenFreq = 2,

		CscWeightEvalUserDef = 3,

		CscWeightEvalDatabase = 4,
		// Further names that callers use.
		csc_qw_User = CscWeightEvalUserDef
	}
}
