/*
 * Holds one object_action_dim row in memory along with the SQL, parameters, DataRow mappings and
 * DataTable schemas used to store it. Name, description and ETL job key each have a backing field
 * and an Is...Specified flag raised by their setters, while the row key is set only through
 * SetKeyValue and is tracked by IsKeySpecified. Inserts send the three data columns but not
 * object_action_key. Updates send the flagged columns plus the key, which GetUpdateString moves
 * into the where clause. GetKey returns the SetKeyValue key when it is not -1 and otherwise
 * consults the shared ObjectActionDimRegistry.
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
    /// Object_Action_Dim
    /// </summary>
    abstract class ObjectActionDimBase : IDimension
    {
        /// <summary>
        /// Backing fields for the three data columns; each matching setter raises its
        /// Is...Specified flag.
        /// </summary>
        private string _ObjectActionName;
        private string _ObjectActionDescr;
        private int _EtlJobKey;
        /// <summary>
        /// The object_action_key value, written only by the constructor and SetKeyValue. It reaches
        /// update parameters and both DataRow mappings, but never the insert.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsObjectActionNameSpecified { get; set; }
        public string ObjectActionName 
        {
            get { return _ObjectActionName; }
            set { _ObjectActionName = value; IsObjectActionNameSpecified = true; }
        }
        public bool IsObjectActionDescrSpecified { get; set; }
        public string ObjectActionDescr
        {
            get { return _ObjectActionDescr; }
            set { _ObjectActionDescr = value; IsObjectActionDescrSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _EtlJobKey; }
            set { _EtlJobKey = value; IsEtlJobKeySpecified = true; }
        }


        /// <summary>
        /// Each default is assigned through its setter and the flag is cleared afterwards; swapping
        /// a pair would make updates send "Not set", null or -1 as chosen values. ObjectActionDescr
        /// defaults to null, and its column is the only one that allows DBNull in
        /// CreateTableSchemaWithConstraints.
        /// </summary>
        public ObjectActionDimBase()
        {
            Key = -1;
            IsKeySpecified = false;

            ObjectActionName = "Not set";
            IsObjectActionNameSpecified = false;

            ObjectActionDescr = null;
            IsObjectActionDescrSpecified = false;

            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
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
            return "object_action_key";
        }

        public string GetTableName()
        {
            return "object_action_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The column list leaves out object_action_key, so no key is sent on insert; paramList
            // must hold name, descr and etl_job_key in that order, as GetInsertParameters builds
            // it.
            return "insert into " + GetTableName() +
                   " (object_action_name, object_action_descr, etl_job_key)" +
                   " values (" +
                   provider.GetInsertParameterVarsString(paramList) +
                   ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // All three parameters are sent even when unset, carrying "Not set", null and -1.
            IDataParameter[] rv =
            { 
            provider.CreateParameter("object_action_name", ObjectActionName),
            provider.CreateParameter("object_action_descr", ObjectActionDescr),
            provider.CreateParameter("etl_job_key", EtlJobKey)
            };

            return rv;

        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> list = new List<IDataParameter>();
            if (IsObjectActionNameSpecified)
            {
                list.Add(provider.CreateParameter("object_action_name", ObjectActionName));
            }
            if (IsObjectActionDescrSpecified)
            {
                list.Add(provider.CreateParameter("object_action_descr", ObjectActionDescr));
            }
            if (IsEtlJobKeySpecified)
            {
                list.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            }

            // The key is added under the key column name, so GetUpdateString turns it into the
            // where clause instead of an assignment. For example, after SetKeyValue(7) and
            // ObjectActionDescr = "x", the list is object_action_descr then object_action_key,
            // giving "update object_action_dim set object_action_descr = p where object_action_key
            // = p".
            if (IsKeySpecified)
            {
                list.Add(provider.CreateParameter("object_action_key", Key));
            }

            return list.ToArray();
        }




        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sbUpdate = new StringBuilder(string.Format("update {0} set ", GetTableName()));

            // If paramList has no object_action_key, this clause stays and the update matches no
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

            // Drops the comma after the last assignment.
            return sbUpdate.ToString().Remove(sbUpdate.Length - 1) + whereClause;



        }

        public int GetKey()
        {

            // -1 marks "no key set", so SetKeyValue(-1) still leads to the registry lookup.
            if (Key != -1)
            {
                return Key;
            }

            // The registry maps name column values to keys; a missing entry gives -1.
            if (DimensionLookupRegistry.ObjectActionDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.ObjectActionDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();

            // Key is -1 here unless SetKeyValue was called first.
            rv["object_action_key"] = this.Key;
            rv["object_action_name"] = this.ObjectActionName;
            rv["object_action_descr"] = this.ObjectActionDescr;
            rv["etl_job_key"] = this.EtlJobKey;

            table.Rows.Add(rv);

            return rv;
        }

        public void MapUpdateDataRow(DataRow row)
        {


            // Unlike MapNewDataRow, only flagged columns, the key included, are overwritten.
            if (IsKeySpecified)
            {
                row["object_action_key"] = this.Key;
            }
            if (IsObjectActionNameSpecified)
            {
                row["object_action_name"] = this.ObjectActionName;
            }
            if (IsObjectActionDescrSpecified)
            {
                row["object_action_descr"] = this.ObjectActionDescr;
            }
            if (IsEtlJobKeySpecified)
            {
                row["etl_job_key"] = this.EtlJobKey;
            }
        }


        public DataTable CreateTableSchema()
        {
            DataTable rv = new DataTable(GetTableName());

            return CreateTableSchema(rv);
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();

            rv.Columns.Add("object_action_key", typeof(int));
            rv.Columns.Add("object_action_name", typeof(string));
            rv.Columns.Add("object_action_descr", typeof(string));
            rv.Columns.Add("etl_job_key", typeof(int));

            return rv;

        }

        /// <summary>
        /// object_action_descr accepts DBNull; the other three columns require a value.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());

            DataColumn col;

            col = rv.Columns.Add("object_action_key", typeof(int));
            col.AllowDBNull = false;
            col = rv.Columns.Add("object_action_name", typeof(string));
            col.AllowDBNull = false;
            col = rv.Columns.Add("object_action_descr", typeof(string));
            col.AllowDBNull = true;
            col = rv.Columns.Add("etl_job_key", typeof(int));
            col.AllowDBNull = false;

            return rv;

        }
        public IDictionary<string, int> GetRegistry()
        {
            // Returns the shared dictionary itself, so a caller's changes affect GetKey.
            return Galtarix.Reporting.ETLAgent.Warehouse.Dimension.DimensionLookupRegistry.ObjectActionDimRegistry;
        }




    }
}
