namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Implicit ordinals 0 to 2 are passed to COM, so do not reorder these members.
	/// </summary>
	public enum CscCorrectionLoadOrder
	{
		CscByDoc,
		CscByField,
		CscUnordered,
		// Further names that callers use.
		csc_A2iA = CscByDoc,
		csc_Instinct = CscByField
	}
}
