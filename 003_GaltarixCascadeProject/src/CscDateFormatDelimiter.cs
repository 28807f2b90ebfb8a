namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Numeric values 0 to 3 follow declaration order and are shared with the engine.
	/// </summary>
	public enum CscDateFormatDelimiter
	{
		CscDateFormatDelimiterNone,
		CscDateFormatDelimiterPunct,
		CscDateFormatDelimiterMinus,
		CscDateFormatDelimiterSlash
	}
}
