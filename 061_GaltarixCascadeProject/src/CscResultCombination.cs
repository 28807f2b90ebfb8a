/*
 * Hidden enum that picks combination by maximum (0) or by average (1).
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public enum CscResultCombination
	{

		CscResCombMaxValue = 0,

		CscResCombAvgValue = 1
	}
}
