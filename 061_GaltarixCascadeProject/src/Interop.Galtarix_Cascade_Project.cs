/*
 * Pairs each COM class with an interface whose CoClass attribute lets C# code write new
 * CscDateFormatter() and receive a CscDateFormatterClass instance. It also defines two integer
 * enums.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[CoClass(typeof(CscDateFormatterClass))]
	[Guid("ab729fea-d303-43a1-ac16-fa8f07960fc0")]
	public interface CscDateFormatter : ICscDateFormatter
	{
	}
	[CoClass(typeof(CscDateValidationClass))]
	[Guid("d620b612-106a-4fd3-915f-2d2d9ba343fb")]
	public interface CscDateValidation : ICscDateValidation
	{
	}
	/// <summary>
	/// Members take implicit values from zero: DayMonth is 0, MonthDay is 1 and Advanced is 2. The
	/// COM side sees only these numbers, so reordering the members changes their meaning.
	/// </summary>
	public enum CscDefaultDateDetectionFormat
	{
		CscDefaultDateFormatDayMonth,
		CscDefaultDateFormatMonthDay,
		CscDefaultDateFormatAdvanced
	}
	/// <summary>
	/// The same rule applies here: FirstPage is 0, LastPage is 1, SecondPage is 2 and None is 3.
	/// </summary>
	public enum CscDefaultAreaPage
	{
		CscDefaultAreaFirstPage,
		CscDefaultAreaLastPage,
		CscDefaultAreaSecondPage,
		CscDefaultAreaNone
	}
	[CoClass(typeof(CscDictionariesClass))]
	[Guid("cd710900-0c57-4666-b5cb-8b53223b6b5d")]
	public interface CscDictionaries : ICscDictionaries
	{
	}
	[CoClass(typeof(CscDictionaryClass))]
	[Guid("9049e817-b95c-4cbd-98fe-580d1eb9c92b")]
	public interface CscDictionary : ICscDictionary, _ICscDictionaryEvents_Event
	{
	}
	[CoClass(typeof(CscDictionaryResItemsClass))]
	[Guid("497bdce7-fd3e-4b35-b2d8-89a499ac0b03")]
	public interface CscDictionaryResItems : ICscDictionaryResItems
	{
	}
	[CoClass(typeof(CscDocNodeClass))]
	[Guid("595d10a1-53fd-42be-9fef-ad3ff600ca68")]
	public interface CscDocNode : ICscDocNode
	{
	}
}
