namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
	using Galtarix.Reporting.Integration.DTO.Interfaces;
	using Galtarix.Reporting.ETLAgent.Util;
	using System.Data;

	/// <summary>
	/// Maps a BatchField object to a DataRow object
	/// </summary>
	internal class MapBatchField : IMapDataTask
	{
		private IBatchField _o = null;
		private IUtil _util = null;
		private DBDataUtil _dataUtil = new DBDataUtil();

		public MapBatchField(IBatchField o, IUtil util)
		{
			_o = o;
			_util = util;
		}

		public object GetObject()
		{
			return _o;
		}

		// Maps the BatchField object to a DataRow
		public DataRow MapDataRow(ref DataTable table)
		{
			// The row is added to the table before its columns are set, so a failed assignment
			// leaves a partly filled row in the table.
			DataRow row = table.NewRow();
			table.Rows.Add(row);

			// calling the data util makes nulls not throw exceptions 
			row["batch_field_key"] = _dataUtil.GetKeyOrDef(_o.BatchFieldKey);
			// Each value goes through the data util so that null source values become defaults
			// instead of failing on assignment.
			row["kc_batch_action_key"] = _dataUtil.GetKeyOrDef(_o.KcBatchActionKey);
			row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
			row["field_name"] = _dataUtil.GetStringOrDef(_o.FieldName);
			row["field_value"] = _dataUtil.GetStringOrDef(_o.FieldValue);
			return row;
		}
	}
}
