/*
 * Maps one row of the date_dim table between an object, ADO.NET DataRows and parameterized SQL.
 * Each column property has a matching Is…Specified flag that its setter turns on, so callers can
 * tell set values from constructor defaults. The full-row paths (GetInsertParameters,
 * MapNewDataRow) write all seven columns, while the partial paths (GetUpdateParameters,
 * MapUpdateDataRow) write only flagged ones. GetUpdateString turns whatever parameters it receives
 * into an update whose where clause uses the date_key parameter.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
	internal abstract class DateDimBase : IDimension
    {

		/// <summary>
		/// Backing fields for the column properties; assignments go through the properties so the
		/// matching Specified flag is set along with the value.
		/// </summary>
		private int _dateKey;
		private DateTime _fullDate;
		private int _calendarYear;
		private int _monthNumberOfYear;
		private string _ym;
		private int _dayNumberOfMonth;
		private int _etlJobKey;
		
        
		public DateDimBase()
		{
			// DateKey and Key are separate. Key starts at -1 until SetKeyValue
			// is called.
			Key = -1;
			DateKey = -1;
			// Each default is assigned through its property setter, which turns the flag on, so
			// the flag is cleared right after. Without this, a fresh object would report every
			// column as specified and a partial update would overwrite all of them with defaults.
			IsDateKeySpecified = false;
			FullDate = new DateTime(1753, 1, 1);
			IsFullDateSpecified = false;
			CalendarYear = 0;
			IsCalendarYearSpecified = false;
			MonthNumberOfYear = 0;
			IsMonthNumberOfYearSpecified = false;
			Ym = "Not set";
			IsYmSpecified = false;
			DayNumberOfMonth = 0;
			IsDayNumberOfMonthSpecified = false;
			EtlJobKey = -1;
			IsEtlJobKeySpecified = false;
		}

		/// <summary>
		/// Private, so only SetKeyValue can change it; -1 means no key has been assigned.
		/// </summary>
		private int Key { get; set; }

		public bool IsKeySpecified { get; set; }
		

		public bool IsDateKeySpecified { get; set; }
		public int DateKey
		{
			get { return _dateKey; }
			set
			{
				_dateKey = value;
				IsDateKeySpecified = true;
			}
		}
		
		
		public bool IsFullDateSpecified { get; set; }
		public DateTime FullDate
		{
			get { return _fullDate; }
			set
			{
				_fullDate = value;
				IsFullDateSpecified = true;
			}
		}
		
		
		public bool IsCalendarYearSpecified { get; set; }
		public int CalendarYear
		{
			get { return _calendarYear; }
			set
			{
				_calendarYear = value;
				IsCalendarYearSpecified = true;
			}
		}
		
		
		public bool IsMonthNumberOfYearSpecified { get; set; }
		public int MonthNumberOfYear
		{
			get { return _monthNumberOfYear; }
			set
			{
				_monthNumberOfYear = value;
				IsMonthNumberOfYearSpecified = true;
			}
		}
		
		
		public bool IsYmSpecified { get; set; }
		public string Ym
		{
			get { return _ym; }
			set
			{
				_ym = value;
				IsYmSpecified = true;
			}
		}
		
		
		public bool IsDayNumberOfMonthSpecified { get; set; }
		public int DayNumberOfMonth
		{
			get { return _dayNumberOfMonth; }
			set
			{
				_dayNumberOfMonth = value;
				IsDayNumberOfMonthSpecified = true;
			}
		}
		
		
		public bool IsEtlJobKeySpecified { get; set; }
		public int EtlJobKey
		{
			get { return _etlJobKey; }
			set
			{
				_etlJobKey = value;
				IsEtlJobKeySpecified = true;
			}
		}
		
		
		
		
        /// <summary>
        /// Records the key and marks it specified; GetKey returns it from then on.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
			IsKeySpecified = true;
        }

        /// <summary>
        /// Value identifying the row
        /// </summary>
        public string GetNameColumnValue()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Value identifying the row
        /// </summary>
        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Column name which hold the row identifier
        /// </summary>
        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }
  

        /// <summary>
        /// GetUpdateString compares parameter names against this value to decide which one forms
        /// the where clause.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "date_key";
        }

		public string GetTableName()
		{
			return "date_dim";
		}

		

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
			// The column list is fixed, so paramList must hold its values in the same seven-column
			// order that GetInsertParameters produces; the placeholders come from the provider.
			return "insert into date_dim (date_key, full_date, calendar_year, month_number_of_year, ym, day_number_of_month, etl_job_key) values (" +
			                provider.GetInsertParameterVarsString(paramList) + ") ";		                
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
		{			
            // Always includes every column, defaults included: a new object inserts date_key -1
            // and ym "Not set" unless those properties were set.
            return new List<IDataParameter>() {
				provider.CreateParameter("date_key", DateKey),
				provider.CreateParameter("full_date", FullDate),
				provider.CreateParameter("calendar_year", CalendarYear),
				provider.CreateParameter("month_number_of_year", MonthNumberOfYear),
				provider.CreateParameter("ym", Ym),
				provider.CreateParameter("day_number_of_month", DayNumberOfMonth),
				provider.CreateParameter("etl_job_key", EtlJobKey), }.ToArray();
		}

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
		{
            List<IDataParameter> parameters = new List<IDataParameter>();

			// Only flagged properties become parameters, so the array can be empty or hold a
			// subset. date_key is included only when DateKey was set, and without it the update
			// built from these parameters matches no row.
			if (this.IsDateKeySpecified) parameters.Add(provider.CreateParameter("date_key", DateKey));
			if (this.IsFullDateSpecified) parameters.Add(provider.CreateParameter("full_date", FullDate));
			if (this.IsCalendarYearSpecified) parameters.Add(provider.CreateParameter("calendar_year", CalendarYear));
			if (this.IsMonthNumberOfYearSpecified) parameters.Add(provider.CreateParameter("month_number_of_year", MonthNumberOfYear));
			if (this.IsYmSpecified) parameters.Add(provider.CreateParameter("ym", Ym));
			if (this.IsDayNumberOfMonthSpecified) parameters.Add(provider.CreateParameter("day_number_of_month", DayNumberOfMonth));
			if (this.IsEtlJobKeySpecified) parameters.Add(provider.CreateParameter("etl_job_key", EtlJobKey));

            return parameters.ToArray();
		}
        
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sql = new StringBuilder(String.Format("update {0} set ", GetTableName()));
            // The default condition "1 = 2" is never true, so if paramList lacks date_key the
            // update changes no rows.
            string whereClause = String.Format(" where 1 = 2 ");
            
            foreach (IDataParameter p in paramList)
            {
                if (p.ParameterName != this.GetKeyColumnName())
                {
                    // Each non-key parameter adds "name = placeholder,". For example,
                    // calendar_year and ym give "update date_dim set calendar_year = <ph>,ym =
                    // <ph>," before the trailing comma is trimmed.
                    sql.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else
                {
                    // The key parameter goes to the where clause instead of the set list; a later
                    // key parameter would replace an earlier one.
                    whereClause = String.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            // Drops the last character, the comma after the final assignment, then appends the
            // where clause. With calendar_year and date_key this returns "update date_dim set
            // calendar_year = <ph> where date_key = <ph> ".
            return sql.ToString().Remove(sql.Length - 1) + whereClause; ;
        }
        
		/// <summary>
		/// Key starts at -1, so this first branch returns only once SetKeyValue stored another value. The
		/// registry branch after it calls GetNameColumnValue, which throws.
		/// </summary>
		public int GetKey()
        {
            if (Key != -1)
                return Key;

            if (DimensionLookupRegistry.DateDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.DateDimRegistry[GetNameColumnValue()];

            return -1;
        }

        /// <summary>
        /// Fills the row by column name, so the table must have the columns from CreateTableSchema.
        /// The row is added to the table as well as returned, and DataRowCollection.Add throws if
        /// the caller adds the same row again.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
		{
			DataRow r = table.NewRow();
				
			r["date_key"] = this.DateKey;
			r["full_date"] = this.FullDate;
			r["calendar_year"] = this.CalendarYear;
			r["month_number_of_year"] = this.MonthNumberOfYear;
			r["ym"] = this.Ym;
			r["day_number_of_month"] = this.DayNumberOfMonth;
			r["etl_job_key"] = this.EtlJobKey;
			
            table.Rows.Add(r);
			return r;
		}
		
		public void MapUpdateDataRow(DataRow row)
		{
			// Copies only flagged values onto an existing row and leaves its other columns as they
			// were.
			if (this.IsDateKeySpecified)            row["date_key"] = this.DateKey;
			if (this.IsFullDateSpecified)           row["full_date"] = this.FullDate;
			if (this.IsCalendarYearSpecified)       row["calendar_year"] = this.CalendarYear;
			if (this.IsMonthNumberOfYearSpecified)  row["month_number_of_year"] = this.MonthNumberOfYear;
			if (this.IsYmSpecified)                 row["ym"] = this.Ym;
			if (this.IsDayNumberOfMonthSpecified)   row["day_number_of_month"] = this.DayNumberOfMonth;
			if (this.IsEtlJobKeySpecified)          row["etl_job_key"] = this.EtlJobKey;	
		}
        
        public DataTable CreateTableSchema()
        {
            DataTable t = new DataTable(GetTableName());
            return CreateTableSchema(t);
        }
        
        /// <summary>
        /// Renames the given table to date_dim and adds the seven columns to it. It must be called
        /// on a table that lacks these columns, since Columns.Add throws DuplicateNameException on
        /// a repeated name.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {

			rv.TableName = GetTableName();
            DataColumn c;
			c = rv.Columns.Add("date_key", typeof(Int32));
			c = rv.Columns.Add("full_date", typeof(DateTime));
			c = rv.Columns.Add("calendar_year", typeof(Int32));
			c = rv.Columns.Add("month_number_of_year", typeof(Int32));
			c = rv.Columns.Add("ym", typeof(string));
			c = rv.Columns.Add("day_number_of_month", typeof(Int32));
			c = rv.Columns.Add("etl_job_key", typeof(Int32));
			
            return rv;
        }

        /// <summary>
        /// Same columns in the same order as CreateTableSchema, but each rejects DBNull, so a row
        /// added here needs a value in every column; MapNewDataRow fills all seven.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable t = new DataTable(GetTableName());
            DataColumn c;

			c = t.Columns.Add("date_key", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("full_date", typeof(DateTime));
			c.AllowDBNull = false;
			c = t.Columns.Add("calendar_year", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("month_number_of_year", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("ym", typeof(string));
			c.AllowDBNull = false;
			c = t.Columns.Add("day_number_of_month", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("etl_job_key", typeof(Int32));
			c.AllowDBNull = false;

            return t;
        }
        
		/// <summary>
		/// Returns DimensionLookupRegistry.DateDimRegistry, the same dictionary GetKey consults.
		/// </summary>
		public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.DateDimRegistry;
        }
    }
}
