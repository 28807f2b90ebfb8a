/*
 * Three ways a combobox gets its entries, numbered 0 to 2.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscComboboxFillStyle
	{
		CscComboboxFillStyleFixedList,
		CscComboboxFillStyleFillInScript,
		CscComboboxFillStyleDictionary,
	}
}
