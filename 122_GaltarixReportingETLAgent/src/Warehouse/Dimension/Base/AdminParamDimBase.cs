/*
 * Keeps one admin_param_dim row in memory together with the SQL text, parameters, DataRow mappings
 * and DataTable schemas used to store it. Setters for the two column properties raise matching
 * Is...Specified flags, which the constructor lowers after writing defaults. Because of this,
 * insert parameters carry both columns, while update parameters and MapUpdateDataRow cover only
 * the values assigned later. GetKey returns a key set through SetKeyValue and otherwise looks in
 * the shared AdminParamDimRegistry.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Galtarix.Reporting.Integration.DTO;
using System.Collections;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Load;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// Admin_Param_Dim
    /// </summary>
    abstract class AdminParamDimBase : IDimension
    {
        /// <summary>
        /// Key starts at -1 in the constructor, so GetKey uses the registry lookup
        /// until SetKeyValue is called.
        /// </summary>
        private int _AdminParamKey;
        /// <summary>
        /// Separate from AdminParamKey: only the constructor and SetKeyValue assign it and only
        /// GetKey reads it, so it appears in neither SQL nor DataRows.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsAdminParamKeySpecified { get; set; }
        public int AdminParamKey 
        {
            get { return _AdminParamKey; }
            // Any assignment raises IsAdminParamKeySpecified, including the constructor's own
            // default, hence the reset that follows it there.
            set { _AdminParamKey = value; IsAdminParamKeySpecified = true; }
        }
        public bool IsParamTextSpecified { get; set; }
        private string _ParamText;
        public string ParamText
        {
            get { return _ParamText; }
            set { _ParamText = value; IsParamTextSpecified = true; }
        }


        /// <summary>
        /// Each default goes through its setter first and its flag is cleared second; swapping them
        /// would make later updates send -1 or "Not set" as chosen values.
        /// </summary>
        public AdminParamDimBase()
        {
            Key = -1;
            AdminParamKey = -1;
            IsAdminParamKeySpecified = false;

            ParamText = "Not set";
            IsParamTextSpecified = false;
        }

        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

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

        public string GetKeyColumnName()
        {
            return "admin_param_key";
        }

        public string GetTableName()
        {
            return "admin_param_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Column order is admin_param_key then param_text, and the provider's placeholder list
            // follows paramList, so the parameters must keep the order from GetInsertParameters.
            return "insert into " + GetTableName() +
                   " (admin_param_key" + ", param_text" + ") " +
                   " values (" + 
                   provider.GetInsertParameterVarsString(paramList) +
                   ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Unset columns are still sent, with -1 and "Not set".
            IDataParameter[] rv =
            { 
            provider.CreateParameter("admin_param_key", AdminParamKey),
            provider.CreateParameter("param_text", ParamText)
            };

           return rv;

        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // A new object with nothing assigned returns an empty array here.
            List<IDataParameter> list = new List<IDataParameter>();
            if (IsAdminParamKeySpecified)
            {
                list.Add(provider.CreateParameter("admin_param_key", AdminParamKey));
            }
            if (IsParamTextSpecified)
            {
                list.Add(provider.CreateParameter("param_text", ParamText));
            }

            return list.ToArray();
        }



   
        /// <summary>
        /// Non-key parameters become comma-separated assignments and admin_param_key becomes the
        /// where clause. For example, the parameters param_text and admin_param_key produce "update
        /// admin_param_dim set param_text = p where admin_param_key = p".
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sbUpdate = new StringBuilder(string.Format("update {0} set ", GetTableName()));

            // Without an admin_param_key parameter this clause stays and the update matches no
            // rows.
            string whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter idp in paramList)
            {
                if (idp.ParameterName != GetKeyColumnName())
                {
                    sbUpdate.Append(idp.ParameterName + " = " + provider.FormatParamPlaceHolder(idp.ParameterName) + ",");
                }
                else
                {
                    whereClause = string.Format(" where {0} = {1} ", idp.ParameterName, provider.FormatParamPlaceHolder(idp.ParameterName));
                }

            }

            // Cuts the trailing comma after the last assignment.
            return sbUpdate.ToString().Remove(sbUpdate.Length - 1) + whereClause;


  
        }

        public int GetKey()
        {
            // A key of -1 counts as unset and falls through to the registry.
            if (Key != -1)
            {
                return Key;
            }

            // The lookup is by name column value; no entry means -1 is returned.
            if (DimensionLookupRegistry.AdminParamDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.AdminParamDimRegistry[GetNameColumnValue()];
            }
            
            return -1;
        }

        /// <summary>
        /// All columns are written with current values or defaults, and the row is added to the
        /// table before it is returned.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();

            rv["admin_param_key"] = this.AdminParamKey;
            rv["param_text"] = this.ParamText;

            table.Rows.Add(rv);

            return rv;
        }

        /// <summary>
        /// Leaves unflagged columns of the existing row untouched.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {


            if (IsAdminParamKeySpecified)
            {
                row["admin_param_key"] = this.AdminParamKey;
            }

            if (IsParamTextSpecified)
            {
                row["param_text"] = this.ParamText;
            }

        }


        public DataTable CreateTableSchema()
        {
           DataTable rv = new DataTable(GetTableName());

            return CreateTableSchema(rv);
        }

        /// <summary>
        /// Renames the passed table and appends both columns; adding a column name that is already
        /// present throws DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();

            rv.Columns.Add("admin_param_key", typeof(int));
            rv.Columns.Add("param_text", typeof(string));

            return rv;
        }

        /// <summary>
        /// Builds a new table in which both columns refuse DBNull.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());

            DataColumn col;

            col = rv.Columns.Add("admin_param_key", typeof(int));
            col.AllowDBNull = false;
            col = rv.Columns.Add("param_text", typeof(string));
            col.AllowDBNull = false;

            return rv;

        }
        public IDictionary<string, int> GetRegistry()
        {
            // Callers get the live shared dictionary, not a copy.
            return Galtarix.Reporting.ETLAgent.Warehouse.Dimension.DimensionLookupRegistry.AdminParamDimRegistry;
        }

    }
}
