/*
 * Maps one admin_type_dim row to properties and back, building insert and update SQL with
 * provider-made parameters, and in-memory DataTable rows and schemas. Each column property has an
 * Is...Specified flag that its setter raises. The update paths touch only flagged columns, so a
 * caller changes a column just by assigning it. Output of GetUpdateParameters is meant for
 * GetUpdateString, which turns the admin_type_key parameter into the where clause and the rest
 * into set items. Inserts and new rows always carry all three columns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class AdminTypeDimBase : IDimension
    {
        #region Initialization

        public AdminTypeDimBase()
        {
            //Suppress default logic on IsSpecified
            Key = -1;
            // The setters raise the flags, so each flag is cleared only after its default is
            // written. Swapping the lines would leave TypeText's "Not set" marked as specified and
            // sent in updates.
            AdminTypeKey = -1;
            IsAdminTypeKeySpecified = false;
            TypeText = "Not set";
            IsTypeTextSpecified = false;
            ParamNum = 0;
            IsParamNumSpecified = false;
        }

        #endregion

        #region Fields

        /// <summary>
        /// -1 means no key has been given; GetKey tests for it. The constructor does not touch
        /// IsKeySpecified, so it keeps bool's default of false.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsAdminTypeKeySpecified { get; set; }
        private int _adminTypeKey;
        public int AdminTypeKey
        {
            get
            {
                return _adminTypeKey;
            }
            set
            {
                _adminTypeKey = value;
                IsAdminTypeKeySpecified = true;
            }
        }

        public bool IsTypeTextSpecified { get; set; }
        private string _typeText;
        public string TypeText
        {
            get
            {
                return _typeText;
            }
            set
            {
                _typeText = value;
                IsTypeTextSpecified = true;
            }
        }

        public bool IsParamNumSpecified { get; set; }
        private int _paramNum;
        public int ParamNum
        {
            get
            {
                return _paramNum;
            }
            set
            {
                _paramNum = value;
                IsParamNumSpecified = true;
            }
        }

        #endregion

        #region IDimension Members
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            throw new NotSupportedException();
        }

        public void SetNameColumnValue(string s)
        {
            throw new NotSupportedException();
        }

        public string GetNameColumnName()
        {
            throw new NotSupportedException();
        }

        public string GetKeyColumnName()
        {
            return "admin_type_key";
        }

        public string GetTableName()
        {
            return "admin_type_dim";
        }

        /// <summary>
        /// The column list is fixed, so paramList must follow GetInsertParameters' order:
        /// admin_type_key, type_text, param_num. The provider builds the values list from it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into admin_type_dim (admin_type_key, type_text, param_num) values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>
            { 
               provider.CreateParameter("admin_type_key", AdminTypeKey), 
               provider.CreateParameter("type_text", TypeText)	,
				provider.CreateParameter("param_num", ParamNum)	
			};
            return rv.ToArray();
        }

        /// <summary>
        /// Only flagged columns are added, in a fixed order. If just TypeText is assigned after
        /// construction, the array holds only type_text.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();

            if (IsAdminTypeKeySpecified)
            {
                rv.Add(provider.CreateParameter("admin_type_key", AdminTypeKey));
            }
            if (IsTypeTextSpecified)
            {
                rv.Add(provider.CreateParameter("type_text", TypeText));
            }
            if (IsParamNumSpecified)
            {
                rv.Add(provider.CreateParameter("param_num", ParamNum));
            }

            return rv.ToArray();
        }

        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sb = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // The default where clause matches no row, so an update built without an
            // admin_type_key parameter changes nothing rather than every row.
            string whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter parameter in paramList)
            {
                // Parameter names double as column names. The key column becomes the where clause,
                // and every other parameter becomes a "name = placeholder," set item, with the
                // placeholder text chosen by the provider.
                if (parameter.ParameterName != GetKeyColumnName())
                {
                    sb.Append(parameter.ParameterName + " = " + provider.FormatParamPlaceHolder(parameter.ParameterName) + ",");
                }
                else
                {
                    whereClause = string.Format(" where {0} = {1} ", parameter.ParameterName, provider.FormatParamPlaceHolder(parameter.ParameterName));
                }
            }

            // Drops the comma after the last set item. For type_text and admin_type_key
            // parameters, the result is the type_text set item followed by " where admin_type_key
            // = " and its placeholder.
            return sb.ToString().Remove(sb.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            // A key given through SetKeyValue, anything other than -1, is returned directly, with
            // no registry lookup.
            if (Key != -1)
            {
                return Key;
            }
            if (DimensionLookupRegistry.AdminTypeDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.AdminTypeDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }

        /// <summary>
        /// The row is already added to the table when returned, so adding it again makes DataTable
        /// throw. All three columns are written, whatever their flags.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();
            rv["admin_type_key"] = AdminTypeKey;
            rv["type_text"] = TypeText;
            rv["param_num"] = ParamNum;
            table.Rows.Add(rv);
            return rv;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            if (IsAdminTypeKeySpecified)
            {
                row["admin_type_key"] = AdminTypeKey;
            }
            if (IsTypeTextSpecified)
            {
                row["type_text"] = TypeText;
            }
            if (IsParamNumSpecified)
            {
                row["param_num"] = ParamNum;
            }
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Renames the given table and adds the three columns without clearing existing ones. A
        /// table that already has one of these columns makes Columns.Add throw.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("admin_type_key", typeof(System.Int32));
            rv.Columns.Add("type_text", typeof(System.String));
            rv.Columns.Add("param_num", typeof(System.Int32));
			return rv;
        }

        /// <summary>
        /// Same columns, but each rejects DBNull, so adding a row that leaves any of them unset
        /// fails.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable table = new DataTable(GetTableName());
            DataColumn admin_type_key = table.Columns.Add("admin_type_key", typeof(System.Int32));
			admin_type_key.AllowDBNull = false;
			DataColumn type_text = table.Columns.Add("type_text", typeof(System.String));
			type_text.AllowDBNull = false;
			DataColumn param_num = table.Columns.Add("param_num", typeof(System.Int32));
			param_num.AllowDBNull = false;
			return table;
        }

        public IDictionary<string, int> GetRegistry(){return DimensionLookupRegistry.AdminTypeDimRegistry;}
        #endregion
    }
}
