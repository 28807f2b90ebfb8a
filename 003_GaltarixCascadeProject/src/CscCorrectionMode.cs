namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Implicit ordinals 0 to 3 are passed to COM, so do not reorder these members.
	/// </summary>
	public enum CscCorrectionMode
	{
		CscSingleKey,
		CscFullKey,
		CscCharacter,
		CscProportion,
		// Further names that callers use.
		Threshold = CscProportion
	}
}
