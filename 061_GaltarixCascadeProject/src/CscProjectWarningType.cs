/*
 * Project warning kinds; cscProjWarnUpgrade equals 0, like CscProjectWarningUpgrade, so both names
 * cannot be case labels in one switch.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	public enum CscProjectWarningType
	{

		CscProjectWarningUpgrade = 0,

		CscProjectWarningMisc = 1,

		CscProjectLoadErrors = 2,
		// Further names that callers use.
		cscProjWarnUpgrade = CscProjectWarningUpgrade
	}
}
