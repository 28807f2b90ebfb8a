using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
	/// <summary>
	/// An abstract class that consists of the common code for fact table doc_export_fact. Do not change, to ensure proper sync with the datamodel when new fields are added.
	/// </summary>
	internal abstract class DocExportFactBase : IFact
	{
		#region private members
		private int _docKey;
		private int _exportModKey;
		private int _exportDateKey;
		private int _exportTimeKey;
		private int _exportStationKey;
		private int _exportDocId;
		private int _etlJobKey;
		#endregion
		/// <summary>
		/// Initializes a new instance of the DocExportFactBase
		/// </summary>
		public DocExportFactBase()
		{
			// The property setters below raise their Is...Specified flags, so each flag is cleared
			// right after its assignment; swapping any pair would leave a field marked as
			// specified.
			this.Key = -1;
			this.IsKeySpecified = false;
			this.DocKey = -1;
			this.IsDocKeySpecified = false;
			this.ExportModKey = -1;
			this.IsExportModKeySpecified = false;
			this.ExportDateKey = -1;
			this.IsExportDateKeySpecified = false;
			this.ExportTimeKey = -1;
			this.IsExportTimeKeySpecified = false;
			this.ExportStationKey = -1;
			this.IsExportStationKeySpecified = false;
			// Unlike the other fields, which default to -1, export_doc_id defaults to 0.
			this.ExportDocId = 0;
			this.IsExportDocIdSpecified = false;
			this.EtlJobKey = -1;
			this.IsEtlJobKeySpecified = false;
		}

		#region Properties
		/// <summary>
		/// Gets or sets the key value for field doc_export_key
		/// </summary>
		int Key { get; set; }
		/// <summary>
		/// Gets or sets if key is specified
		/// </summary>
		public bool IsKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets if docKey is specified
		/// </summary>
		public bool IsDocKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field doc_key
		/// </summary>
		public int DocKey
		{
			get { return _docKey; }
			set
			{
				_docKey = value;
				this.IsDocKeySpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if exportModKey is specified
		/// </summary>
		public bool IsExportModKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field export_mod_key
		/// </summary>
		public int ExportModKey
		{
			get { return _exportModKey; }
			set
			{
				_exportModKey = value;
				this.IsExportModKeySpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if exportDateKey is specified
		/// </summary>
		public bool IsExportDateKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field export_date_key
		/// </summary>
		public int ExportDateKey
		{
			get { return _exportDateKey; }
			set
			{
				_exportDateKey = value;
				this.IsExportDateKeySpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if exportTimeKey is specified
		/// </summary>
		public bool IsExportTimeKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field export_time_key
		/// </summary>
		public int ExportTimeKey
		{
			get { return _exportTimeKey; }
			set
			{
				_exportTimeKey = value;
				this.IsExportTimeKeySpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if exportStationKey is specified
		/// </summary>
		public bool IsExportStationKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field export_station_key
		/// </summary>
		public int ExportStationKey
		{
			get { return _exportStationKey; }
			set
			{
				_exportStationKey = value;
				this.IsExportStationKeySpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if exportDocId is specified
		/// </summary>
		public bool IsExportDocIdSpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field export_doc_id
		/// </summary>
		public int ExportDocId
		{
			get { return _exportDocId; }
			set
			{
				_exportDocId = value;
				this.IsExportDocIdSpecified = true;
			}
		}
		/// <summary>
		/// Gets or sets if etlJobKey is specified
		/// </summary>
		public bool IsEtlJobKeySpecified { get; set; }
		/// <summary>
		/// Gets or sets the value for field etl_job_key
		/// </summary>
		public int EtlJobKey
		{
			get { return _etlJobKey; }
			set
			{
				_etlJobKey = value;
				this.IsEtlJobKeySpecified = true;
			}
		}
		#endregion

		#region Methods
		/// <summary>
		/// Sets the key value for the specified business object
		/// </summary>
		public void SetKeyValue(int key)
		{
			// Key is a plain auto-property, so its flag has to be raised here by hand, unlike the
			// other fields whose setters do it.
			this.Key = key;
			this.IsKeySpecified = true;
		}
		/// <summary>
		/// A fact row has no name column.
		/// </summary>
		public string GetNameColumnValue()
		{
			throw new NotImplementedException();
		}
		public void SetNameColumnValue(string s)
		{
			throw new NotImplementedException();
		}
		public string GetNameColumnName()
		{
			throw new NotImplementedException();
		}
		/// <summary>
		/// Gets the key column name for table doc_export_fact
		/// </summary>
		/// <returns>doc_export_key</returns>
		public string GetKeyColumnName()
		{
			return "doc_export_key";
		}
		/// <summary>
		/// Get the database table name
		/// </summary>
		/// <returns>the database table name</returns>
		public string GetTableName()
		{
			return "doc_export_fact";
		}
		/// <summary>
		/// Gets the insert statement used to insert a new record
		/// </summary>
		public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
		{
			// The column order must match the parameter order in GetInsertParameters, because the
			// provider builds the values list from paramList in sequence.
			return "insert into doc_export_fact (doc_key, export_mod_key, export_date_key, " +
			"export_time_key, export_station_key, export_doc_id, " +
			"etl_job_key" +
			") values (" +
			provider.GetInsertParameterVarsString(paramList) + ") ";
		}
		/// <summary>
		/// Gets the insert parameters
		/// </summary>
		public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
		{
			// Every column is sent whatever its Is...Specified flag says, so unset fields are
			// inserted as their constructor defaults (-1, or 0 for export_doc_id). doc_export_key
			// is left out.
			var lrv = new List<IDataParameter>
			          	{
			          		provider.CreateParameter("doc_key", this.DocKey),
			provider.CreateParameter("export_mod_key", this.ExportModKey),
			provider.CreateParameter("export_date_key", this.ExportDateKey),
			provider.CreateParameter("export_time_key", this.ExportTimeKey),
			provider.CreateParameter("export_station_key", this.ExportStationKey),
			provider.CreateParameter("export_doc_id", this.ExportDocId),
			provider.CreateParameter("etl_job_key", this.EtlJobKey),
			        	};
			return lrv.ToArray();
		}
		/// <summary>
		/// Gets the parameters used for updating a record
		/// </summary>
		public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
		{
			// Only fields whose flag is set are included, so a partial update leaves the other
			// columns untouched.
			var lrv = new List<IDataParameter>();
			if (this.IsDocKeySpecified)
			{
				lrv.Add(provider.CreateParameter("doc_key", this.DocKey));
			}
			if (this.IsExportModKeySpecified)
			{
				lrv.Add(provider.CreateParameter("export_mod_key", this.ExportModKey));
			}
			if (this.IsExportDateKeySpecified)
			{
				lrv.Add(provider.CreateParameter("export_date_key", this.ExportDateKey));
			}
			if (this.IsExportTimeKeySpecified)
			{
				lrv.Add(provider.CreateParameter("export_time_key", this.ExportTimeKey));
			}
			if (this.IsExportStationKeySpecified)
			{
				lrv.Add(provider.CreateParameter("export_station_key", this.ExportStationKey));
			}
			if (this.IsExportDocIdSpecified)
			{
				lrv.Add(provider.CreateParameter("export_doc_id", this.ExportDocId));
			}
			if (this.IsEtlJobKeySpecified)
			{
				lrv.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
			}
			// The key is added last, and GetUpdateString turns it into the where clause rather
			// than a set item.
			if (this.IsKeySpecified)
			{
				lrv.Add(provider.CreateParameter("doc_export_key", this.Key));
			}
			return lrv.ToArray();
		}
		/// <summary>
		/// Gets the update string used for updating a record
		/// </summary>
		public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
		{
			var sb = new StringBuilder(String.Format("update {0} set ", this.GetTableName()));
			// If paramList holds no key parameter, this fallback matches no rows, so the update
			// changes nothing instead of touching the whole table.
			string whereClause = String.Format(" where 1 = 2 ");
			foreach (var p in paramList)
			{
				// Parameters are matched to the key by name, so doc_export_key must be spelled
				// exactly as GetKeyColumnName returns it.
				if (p.ParameterName != this.GetKeyColumnName())
				{
					sb.Append(p.ParameterName + " = " +
							  provider.FormatParamPlaceHolder(p.ParameterName) +
							  ",");
				}
				else
				{
					whereClause =
						String.Format(" where {0} = {1} ",
									   p.ParameterName,
									   provider.FormatParamPlaceHolder(p.ParameterName)
									   );
				}
			}

			// This drops the trailing comma after the last set item. It assumes at least one
			// non-key parameter; otherwise the last character of "update doc_export_fact set " is
			// removed instead. For example, doc_key plus the key gives "update doc_export_fact set
			// doc_key = <ph> where doc_export_key = <ph> ".
			var updateStatement = sb.ToString().Remove(sb.Length - 1) + whereClause;

			return updateStatement;
		}
		/// <summary>
		/// Gets the key for this instance of the business object
		/// </summary>
		public int GetKey()
		{
			return Key;
		}
		/// <summary>
		/// Maps the table's primary key and database values to a new DataTable row
		/// </summary>
		/// <param name="table">The DataTable instance the row will be inserted into</param>
		public DataRow MapNewDataRow(DataTable table)
		{
			// The table must already have every column below, for example from CreateTableSchema;
			// an unknown column name throws.
			DataRow row = table.NewRow();
			row["doc_export_key"] = this.Key;
			row["doc_key"] = this.DocKey;
			row["export_mod_key"] = this.ExportModKey;
			row["export_date_key"] = this.ExportDateKey;
			row["export_time_key"] = this.ExportTimeKey;
			row["export_station_key"] = this.ExportStationKey;
			row["export_doc_id"] = this.ExportDocId;
			row["etl_job_key"] = this.EtlJobKey;
			// The row is attached to the table here, so callers must not add it again.
			table.Rows.Add(row);
			return row;
		}
		/// <summary>
		/// Maps the table's primary key and database values to a DataTable row
		/// </summary>
		/// <param name="row">The data row which will the values will be mapped to</param>
		public void MapUpdateDataRow(DataRow row)
		{
			// Only fields whose flag is set are copied, so the row keeps its existing values for
			// the rest.
			if (this.IsKeySpecified)
				row["doc_export_key"] = this.Key;
			if (this.IsDocKeySpecified)
				row["doc_key"] = this.DocKey;
			if (this.IsExportModKeySpecified)
				row["export_mod_key"] = this.ExportModKey;
			if (this.IsExportDateKeySpecified)
				row["export_date_key"] = this.ExportDateKey;
			if (this.IsExportTimeKeySpecified)
				row["export_time_key"] = this.ExportTimeKey;
			if (this.IsExportStationKeySpecified)
				row["export_station_key"] = this.ExportStationKey;
			if (this.IsExportDocIdSpecified)
				row["export_doc_id"] = this.ExportDocId;
			if (this.IsEtlJobKeySpecified)
				row["etl_job_key"] = this.EtlJobKey;
		}
		/// <summary>
		/// Creates a table schema
		/// </summary>
		public DataTable CreateTableSchema()
		{
			var lrv = new DataTable(this.GetTableName());
			return this.CreateTableSchema(lrv);
		}
		/// <summary>
		/// Creates a datatable with the required schema
		/// </summary>
		public DataTable CreateTableSchema(DataTable rv)
		{
			// This adds columns to the given table, so passing one that already has these names
			// throws a duplicate-column error. Any existing table name is replaced.
			rv.TableName = this.GetTableName();
			rv.Columns.Add("doc_export_key", Type.GetType("System.Int32"));
			rv.Columns.Add("doc_key", Type.GetType("System.Int32"));
			rv.Columns.Add("export_mod_key", Type.GetType("System.Int32"));
			rv.Columns.Add("export_date_key", Type.GetType("System.Int32"));
			rv.Columns.Add("export_time_key", Type.GetType("System.Int32"));
			rv.Columns.Add("export_station_key", Type.GetType("System.Int32"));
			rv.Columns.Add("export_doc_id", Type.GetType("System.Int32"));
			rv.Columns.Add("etl_job_key", Type.GetType("System.Int32"));
			return rv;
		}
		/// <summary>
		/// Creates a datatable with the required schema and will
		/// populate the null flags
		/// </summary>
		public DataTable CreateTableSchemaWithConstraints()
		{
			var lrv = new DataTable(this.GetTableName());
			DataColumn lrvColumn;
			// The columns match CreateTableSchema but reject nulls, so a row missing any value
			// fails when it is added.
			lrvColumn = lrv.Columns.Add("doc_export_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("doc_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("export_mod_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("export_date_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("export_time_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("export_station_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("export_doc_id", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			lrvColumn = lrv.Columns.Add("etl_job_key", Type.GetType("System.Int32"));
			lrvColumn.AllowDBNull = false;
			return lrv;
		}
		#endregion
	}
}
