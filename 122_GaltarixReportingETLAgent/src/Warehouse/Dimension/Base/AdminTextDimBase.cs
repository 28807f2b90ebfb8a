/*
 * Describes one admin_text_dim row for the warehouse loader, supplying the table name, key column,
 * insert and update SQL with matching parameter lists, DataTable schemas and row mapping. Each
 * settable column has an Is...Specified flag that its setter raises, and the update paths use only
 * flagged columns, so a partial update touches only what was assigned. GetKey prefers a key stored
 * through SetKeyValue and otherwise looks up the shared DimensionLookupRegistry by the name column
 * value.
 */
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// Base class for the admin text dimension.
    /// </summary>
    internal abstract partial class AdminTextDimBase : IDimension
    {
        private int _adminTextKey;
        private string _actionText;


        /// <summary>
        /// Key starts at -1 here, so GetKey consults the registry unless SetKeyValue is called.
        /// </summary>
        public AdminTextDimBase()
        {
            // The setters mark their columns as specified, so each flag is cleared after its
            // default is assigned. Reordering these lines would leave the defaults flagged for
            // update.
            Key = -1;
            AdminTextKey = -1;
            IsAdminTextKeySpecified = false;
            ActionText = "Not set";
            IsActionTextSpecified = false;
        }
        
        /// <summary>
        /// Separate from AdminTextKey: it holds only the value passed to SetKeyValue, and GetKey
        /// returns it first.
        /// </summary>
        private int Key { get; set; }

        /// <summary>
        /// Used only when a overridden data column should be inserted through IDbCommand object.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsAdminTextKeySpecified { get; set; }
        public int AdminTextKey
        {
            get { return _adminTextKey; }
            set { _adminTextKey = value; IsAdminTextKeySpecified = true; }
        }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsActionTextSpecified { get; set; }
        public string ActionText
        {
            get { return _actionText; }
            set { _actionText = value; IsActionTextSpecified = true; }
        }

        #region IDimension implementation
        
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetKeyColumnName()
        {
            return "admin_text_key";
        }

        public string GetTableName()
        {
            return "admin_text_dim";
        }

        /// <summary>
        /// paramList must follow the column order admin_text_key, action_text, as built by
        /// GetInsertParameters; the provider renders the placeholders.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
			return "insert into admin_text_dim (admin_text_key, action_text) values (" +
				   provider.GetInsertParameterVarsString(paramList) + ") ";
		}

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>
                {
                    provider.CreateParameter("admin_text_key", AdminTextKey),
                    provider.CreateParameter("action_text", ActionText)
                }.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            var arrayList = new List<IDataParameter>();

            // Only columns assigned after construction are included, so a fresh instance yields an
            // empty array.
            if (IsAdminTextKeySpecified)
                arrayList.Add(provider.CreateParameter("admin_text_key", AdminTextKey));
            if (IsActionTextSpecified)
                arrayList.Add(provider.CreateParameter("action_text", ActionText));

            return arrayList.ToArray();
        }

        /// <summary>
        /// Composes the complete SQL expression that shall be used by IDbCommand when this entity is being updated. 
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The where clause starts as a condition no row matches, so an update without a key
            // parameter changes nothing. For parameters admin_text_key and action_text the result
            // is "update admin_text_dim set action_text = <placeholder> where admin_text_key =
            // <placeholder>": the key column moves into the where clause and the last comma is
            // trimmed.
            var t = new StringBuilder(string.Format("update {0} set ", GetTableName()));

            //safeguard condition ... 
            var whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter p in paramList)
            {
                if (p.ParameterName != GetKeyColumnName())
                {
                    t.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else //it's the key column
                {
                    whereClause = string.Format(" where {0} = {1} ", p.ParameterName,
                                                provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            //remove trailing ','
            return t.ToString().Remove(t.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            // -1 means no key was stored. If the registry has no entry for the name value either,
            // -1 is returned as "not found".
            if (Key != -1)
                return Key;
            if (DimensionLookupRegistry.AdminTextDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.AdminTextDimRegistry[GetNameColumnValue()];
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            row["admin_text_key"] = AdminTextKey;
            row["action_text"] = ActionText;
            // Both columns are written regardless of the specified flags.
            table.Rows.Add(row);
            return row;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            // Only flagged columns are overwritten; the row's other values stay as they were.
            if (IsAdminTextKeySpecified)
                row["admin_text_key"] = AdminTextKey;
            if (IsActionTextSpecified)
                row["action_text"] = ActionText;
        }

        public DataTable CreateTableSchema()
        {
            var rv = new DataTable(GetTableName());

            return CreateTableSchema(rv);
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // The given table is renamed and extended, so it must not already hold these columns,
            // or Add throws DuplicateNameException.
            rv.TableName = GetTableName();

            rv.Columns.Add("admin_text_key", typeof(int));
            rv.Columns.Add("action_text", typeof(string));

            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            var rv = new DataTable(GetTableName());

            // Same columns as CreateTableSchema, but both reject DBNull.
            DataColumn column = rv.Columns.Add("admin_text_key", typeof(int));
            column.AllowDBNull = false;

            column = rv.Columns.Add("action_text", typeof(string));
            column.AllowDBNull = false;


            return rv;
        }

        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.AdminTextDimRegistry;
        }

        #endregion
    }
}
