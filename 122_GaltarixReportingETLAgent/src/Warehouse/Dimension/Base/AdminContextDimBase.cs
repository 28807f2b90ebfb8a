/*
 * Holds one admin_context_dim row in memory and produces what is needed to write it: parameterized
 * insert and update SQL, their parameters, DataRow mappings and DataTable schemas. Each column
 * property has a backing field and an Is...Specified flag that its setter raises, and the
 * constructor assigns defaults and then lowers the flags. As a result, inserts always send both
 * columns, while updates and update row mapping touch only the columns set afterwards. GetKey
 * prefers a key given through SetKeyValue and otherwise consults the shared
 * AdminContextDimRegistry.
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
    /// Admin_Context_Dim
    /// </summary>
    abstract class AdminContextDimBase : IDimension
    {
        /// <summary>
        /// Key starts at -1 in the constructor, so GetKey uses the registry lookup
        /// until SetKeyValue is called.
        /// </summary>
        private int _AdminContextKey;
        /// <summary>
        /// Kept apart from AdminContextKey: only the constructor and SetKeyValue write it and only
        /// GetKey reads it, so it never reaches the SQL or a DataRow.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsAdminContextKeySpecified { get; set; }
        public int AdminContextKey 
        {
            get { return _AdminContextKey; }
            // The setter always raises the flag, which is why the constructor clears it again
            // after writing the default.
            set { _AdminContextKey = value; IsAdminContextKeySpecified = true; }
        }
        public bool IsContextTextSpecified { get; set; }
        private string _ContextText;
        public string ContextText
        {
            get { return _ContextText; }
            set { _ContextText = value; IsContextTextSpecified = true; }
        }


        /// <summary>
        /// Order matters here: each default is written through its setter and only then is its flag
        /// cleared. Reversing a pair would leave the flag raised, and an update would send -1 or
        /// "Not set" as if a caller had chosen it.
        /// </summary>
        public AdminContextDimBase()
        {
            Key = -1;
            AdminContextKey = -1;
            IsAdminContextKeySpecified = false;

            ContextText = "Not set";
            IsContextTextSpecified = false;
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
            return "admin_context_key";
        }

        public string GetTableName()
        {
            return "admin_context_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The column list is fixed as admin_context_key then context_text, so paramList must
            // come in that order, as GetInsertParameters builds it.
            return "insert into " + GetTableName() +
                   " (admin_context_key" + ", context_text" + ") " +
                   " values (" + 
                   provider.GetInsertParameterVarsString(paramList) +
                   ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Both columns are always sent; unset ones carry the constructor defaults -1 and "Not
            // set".
            IDataParameter[] rv =
            { 
            provider.CreateParameter("admin_context_key", AdminContextKey),
            provider.CreateParameter("context_text", ContextText)
            };

           return rv;

        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Only flagged columns are added, so a freshly constructed object yields an empty
            // array.
            List<IDataParameter> list = new List<IDataParameter>();
            if (IsAdminContextKeySpecified)
            {
                list.Add(provider.CreateParameter("admin_context_key", AdminContextKey));
            }
            if (IsContextTextSpecified)
            {
                list.Add(provider.CreateParameter("context_text", ContextText));
            }

            return list.ToArray();
        }



   
        /// <summary>
        /// Every parameter except the key column becomes a "column = placeholder," assignment, and
        /// the key parameter becomes the where clause. For example, the parameters context_text and
        /// admin_context_key give "update admin_context_dim set context_text = p where
        /// admin_context_key = p", with p in the provider's placeholder format.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sbUpdate = new StringBuilder(string.Format("update {0} set ", GetTableName()));

            // This default matches no rows, so an update without an admin_context_key parameter
            // changes nothing rather than every row.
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

            // Remove drops the comma left after the last assignment before the where clause is
            // appended.
            return sbUpdate.ToString().Remove(sbUpdate.Length - 1) + whereClause;


  
        }

        public int GetKey()
        {
            // -1 doubles as "no key", so SetKeyValue(-1) behaves as if no key had been set.
            if (Key != -1)
            {
                return Key;
            }

            // The registry maps name column values to keys; a missing entry falls through to -1.
            if (DimensionLookupRegistry.AdminContextDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.AdminContextDimRegistry[GetNameColumnValue()];
            }
            
            return -1;
        }

        /// <summary>
        /// Both columns are written, defaults included, so the table needs the columns from
        /// CreateTableSchema; the row is added to table.Rows before it is returned.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();

            rv["admin_context_key"] = this.AdminContextKey;
            rv["context_text"] = this.ContextText;

            table.Rows.Add(rv);

            return rv;
        }

        /// <summary>
        /// Only flagged columns are overwritten; the row keeps its other values.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {


            if (IsAdminContextKeySpecified)
            {
                row["admin_context_key"] = this.AdminContextKey;
            }

            if (IsContextTextSpecified)
            {
                row["context_text"] = this.ContextText;
            }

        }


        public DataTable CreateTableSchema()
        {
           DataTable rv = new DataTable(GetTableName());

            return CreateTableSchema(rv);
        }

        /// <summary>
        /// Renames the given table and adds both columns; DataColumnCollection.Add throws
        /// DuplicateNameException if either column is already there.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();

            rv.Columns.Add("admin_context_key", typeof(int));
            rv.Columns.Add("context_text", typeof(string));

            return rv;
        }

        /// <summary>
        /// Same columns as CreateTableSchema, but both reject DBNull, and it always starts from a
        /// new table.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());

            DataColumn col;

            col = rv.Columns.Add("admin_context_key", typeof(int));
            col.AllowDBNull = false;
            col = rv.Columns.Add("context_text", typeof(string));
            col.AllowDBNull = false;

            return rv;

        }
        public IDictionary<string, int> GetRegistry()
        {
            // The shared dictionary itself is returned, so entries a caller adds are seen by
            // GetKey.
            return Galtarix.Reporting.ETLAgent.Warehouse.Dimension.DimensionLookupRegistry.AdminContextDimRegistry;
        }


    }
}
