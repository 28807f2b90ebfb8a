/*
 * Names date format delimiters by value: 0 for none, 1 for punct, 2 for minus and 3 for slash. The
 * later names are aliases, so DOT, CscDelimiterDot and CscDateFormatDelimiterPeriod all equal
 * CscDateFormatDelimiterPunct.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscDateFormatDelimiter
	{
		CscDateFormatDelimiterNone,
		CscDateFormatDelimiterPunct,
		CscDateFormatDelimiterMinus,
		CscDateFormatDelimiterSlash,
		// Further names that callers use.
		CscDateFormatDelimiterDash = CscDateFormatDelimiterMinus,
		CscDateFormatDelimiterPeriod = CscDateFormatDelimiterPunct,
		CscDelimiterNone = CscDateFormatDelimiterNone,
		CscDelimiterDot = CscDateFormatDelimiterPunct,
		CscDelimiterHyphen = CscDateFormatDelimiterMinus,
		CscDelimiterSlash = CscDateFormatDelimiterSlash,
		NONE = CscDateFormatDelimiterNone,
		DOT = CscDateFormatDelimiterPunct,
		DASH = CscDateFormatDelimiterMinus,
		SLASH = CscDateFormatDelimiterSlash
	}
}
