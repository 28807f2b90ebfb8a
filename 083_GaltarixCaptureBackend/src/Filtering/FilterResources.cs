/*
 * Supplies the fixed vocabularies for batch filtering: English column and operator keys paired
 * with localized labels from Resources, value lists for boolean, priority and status criteria, and
 * per-column lookups. Operators are chosen by OperationType, and a column's FilteringColumnDto
 * comes from FilteringColumns.Default, whose entries call GetDisplayName when built. Every list
 * method builds a new list per call, so callers may change the result.
 */
using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Capture.Backend.Properties;
using Galtarix.Capture.SDK.CustomModule;
using System;
using System.Collections.Generic;
using System.Linq;
using DateOperationResx = Galtarix.Capture.Backend.Properties.Resources;

namespace Galtarix.Capture.Backend.Filtering
{
	public class FilterResources
	{
		#region Column Names

		/// <summary>
		/// FilteringColumns.Default passes these keys as each FilteringColumnDto's CaptureName.
		/// </summary>
		public const string FC_BATCH_NAME = "Batch name";
		public const string FC_BATCH_CLASS = "Batch class";
		public const string FC_STATUS = "Status";
		public const string FC_PRIORITY = "Priority";
		public const string FC_HAS_ERROR = "Has error";
		public const string FC_STATION_ID = "Station ID";
		public const string FC_BATCH_CREATION_DATETIME = "Batch creation date/time";
		public const string FC_BATCH_FIELD = "Batch field";
		public const string FC_SCAN_STATION_ID = "Scan station ID";
		public const string FC_SCAN_USER = "Scan user";

		#endregion

		#region Operations

		/// <summary>
		/// GetOperatorValues pairs each key with a localized label, and one key such as OP_EQUAL
		/// recurs across operation types with a type-specific label.
		/// </summary>
		public const string OP_CONTAINS = "Contains";
		public const string OP_EQUAL = "Equal to";
		public const string OP_NOT_EQUAL = "Not equal to";
		public const string OP_GREATER = "Greater than";
		public const string OP_LESS = "Less than";
		public const string OP_STARTS = "Starts with";
		public const string OP_SAME_DATE = "Same date as";

		#endregion

		#region Public API

		/// <summary>
		/// Keys are "0" for false and "1" for true.
		/// </summary>
		public static List<Tuple<string, string>> GetBoolValues()
		{
			return new List<Tuple<string, string>>
			{
				new Tuple<string, string>("0", Resources.BooleanValueFalse),
				new Tuple<string, string>("1", Resources.BooleanValueTrue)
			};
		}

		public static List<Tuple<string, int>> GetPriorityValues()
		{
			var res = new List<Tuple<string, int>>();
			// Priorities 0 through 9, each paired with its decimal string, e.g. ("3", 3).
			for (int i = 0; i < 10; i++)
				res.Add(new Tuple<string, int>(i.ToString(), i));
			return res;
		}

		public static List<Tuple<int, string>> GetStatusValues()
		{
			// Only the ready and suspended states are offered, each keyed by its enum value passed
			// through Convert.ToInt16.
			var res = new List<Tuple<int, string>>
			{
				new Tuple<int, string>(Convert.ToInt16(DorvolinDbState.DorvolinDbBatchReady), Resources.StatusReady),
				new Tuple<int, string>(Convert.ToInt16(DorvolinDbState.DorvolinDbBatchSuspended), Resources.StatusSuspended)
			};
			return res;
		}

		public static List<Tuple<string, string>> GetOperatorValues(OperationType opType)
		{
			// Equality offers only Equal to, dates use Greater, Less and Same date, and strings
			// add Contains and Starts with.
			switch (opType)
			{
				case OperationType.BoolOperation:
					return new List<Tuple<string, string>>
							{
								new Tuple<string, string>(OP_EQUAL, DateOperationResx.BoolOperationEqualTo),
								new Tuple<string, string>(OP_NOT_EQUAL, DateOperationResx.BoolOperationNotEqualTo)
							};

				case OperationType.DateOperation:
					return new List<Tuple<string, string>>
							{
								new Tuple<string, string>(OP_GREATER, DateOperationResx.DateOperationGreaterThan),
								new Tuple<string, string>(OP_LESS, DateOperationResx.DateOperationLessThan),
								new Tuple<string, string>(OP_SAME_DATE, DateOperationResx.DateOperationSameDateAs)
							};

				case OperationType.EqualityOperation:
					return new List<Tuple<string, string>> { new Tuple<string, string>(OP_EQUAL, DateOperationResx.EqualityOperationEqualTo) };

				case OperationType.IntOperation:
					return new List<Tuple<string, string>>
							{
								new Tuple<string, string>(OP_EQUAL, DateOperationResx.IntOperationEqualTo),
								new Tuple<string, string>(OP_NOT_EQUAL, DateOperationResx.IntOperationNotEqualTo),
								new Tuple<string, string>(OP_GREATER, DateOperationResx.IntOperationGreaterThan),
								new Tuple<string, string>(OP_LESS, DateOperationResx.IntOperationLessThan)
							};

				case OperationType.StringOperation:
					return new List<Tuple<string, string>>
							{
								new Tuple<string, string>(OP_CONTAINS, DateOperationResx.StringOperationContains),
								new Tuple<string, string>(OP_EQUAL, DateOperationResx.StringOperationEqualTo),
								new Tuple<string, string>(OP_NOT_EQUAL, DateOperationResx.StringOperationNotEqualTo),
								new Tuple<string, string>(OP_GREATER, DateOperationResx.StringOperationGreaterThan),
								new Tuple<string, string>(OP_LESS, DateOperationResx.StringOperationLessThan),
								new Tuple<string, string>(OP_STARTS, DateOperationResx.StringOperationStartsWith)
							};
			}

			// An OperationType value with no case above yields an empty list rather than an
			// exception.
			return new List<Tuple<string, string>>();
		}

		/// <summary>
		/// First throws InvalidOperationException for a column absent from
		/// FilteringColumns.Default, such as PageCount, and that list is rebuilt on every call.
		/// </summary>
		public static FilteringColumnDto GetFilteringColumnDto(ColumnNames columnName) => FilteringColumns.Default.First(c => c.ColumnName == columnName);

		#endregion

		/// <summary>
		/// Each filterable column maps to its localized criteria label; any other column, such as
		/// Queue, gets the literal "Not defined".
		/// </summary>
		public static string GetDisplayName(ColumnNames column)
		{
			switch (column)
			{
				case ColumnNames.BatchClass:
					return Resources.CriteriaBatchClass;

				case ColumnNames.BatchName:
					return Resources.CriteriaBatchName;

				case ColumnNames.BatchField:
					return Resources.CriteriaBatchField;

				case ColumnNames.TimeStamp:
					return Resources.CriteriaBatchCreationTime;

				case ColumnNames.HasError:
					return Resources.CriteriaHasError;

				case ColumnNames.Priority:
					return Resources.CriteriaPriority;

				case ColumnNames.ScanStationId:
					return Resources.CriteriaScanStationID;

				case ColumnNames.StationId:
					return Resources.CriteriaStationID;

				case ColumnNames.ScanUser:
					return Resources.CriteriaScanUser;

				case ColumnNames.State:
					return Resources.CriteriaStatus;

				default:
					return "Not defined";
			}
		}

		/// <summary>
		/// Uses the same localized texts that label GetBoolValues.
		/// </summary>
		public static string GetBoolString(bool flag) => flag ? Resources.BooleanValueTrue : Resources.BooleanValueFalse;

		/// <summary>
		/// Looks the name up for the current UI culture; GetString returns null when no resource
		/// has that name.
		/// </summary>
		public static string GetFilterResource(string id) => Resources.ResourceManager.GetString(id);
	}
}
