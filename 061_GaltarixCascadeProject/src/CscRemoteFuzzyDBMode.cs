/*
 * Remote database modes 1, 2 and 255; the eRemote names alias them, and two more names add 0 and
 * 3.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	public enum CscRemoteFuzzyDBMode
	{

		eDBValidation = 1,

		eDBExtraction = 2,

		eDBAny = 255,
		// Further names that callers use.
		eRemoteValidationDB = eDBValidation,
		eRemoteExtractionDB = eDBExtraction,
		eRemoteAnyDB = eDBAny,
		cscRemoteFuzzyDBModeUnknown = 0,
		cscRemoteFuzzyDBModeEnd = 3
	}
}
