/*
 * Names three day, month and year orders as 0, 1 and 2. Every further name is an alias, so
 * DDMMYYYY equals DateFormatDDMMYYYY and both are 0.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscDateFormatType
	{
		DateFormatDDMMYYYY,
		DateFormatMMDDYYYY,
		DateFormatYYYYMMDD,
		// Further names that callers use.
		CscDateFormatTypeDDMMYYYY = DateFormatDDMMYYYY,
		CscDateFormatTypeMMDDYYYY = DateFormatMMDDYYYY,
		CscDateFormatTypeYYYYMMDD = DateFormatYYYYMMDD,
		CscDDMMYYYY = DateFormatDDMMYYYY,
		CscMMDDYYYY = DateFormatMMDDYYYY,
		CscYYYYMMDD = DateFormatYYYYMMDD,
		DDMMYYYY = DateFormatDDMMYYYY,
		MMDDYYYY = DateFormatMMDDYYYY,
		YYYYMMDD = DateFormatYYYYMMDD
	}
}
