/*
 * Builds database providers for the staging and warehouse databases, and one receiver for each
 * configured WSA endpoint. It reads every setting from the IConfiguration passed to the
 * constructor. Each call reads the configuration again and returns a new object, so nothing is
 * cached between calls. Staging and warehouse follow the same decision tree: the database type
 * picks OracleDataProvider or SqlDataProvider, then the connection type or the trusted-connection
 * flag picks the constructor overload. Both use one shared command timeout.
 */
using System;
using System.Data.SqlClient;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.Integration.DTO;
using System.Collections.Generic;

namespace Galtarix.Reporting.ETLAgent.Config
{
    class DBProviderFactory
    {
        private IConfiguration _config;
        public DBProviderFactory(IConfiguration config)
        {
            _config = config;
        }

        public IDBMSProvider GetStagingDatabaseProvider()
        {
            // A type value of 2 yields an OracleDataProvider; any other value, including an
            // unknown one, falls through to SqlDataProvider.
            if (_config.GetStagingDbType() == 2)
            {
                string connectionType = _config.GetStagingOraConnectionType();
                // The check is case-insensitive, so "TNS" or "Tns" also match; a null or empty
                // connection type falls to the server/port overload instead of throwing.
                if((!String.IsNullOrEmpty(connectionType)) && connectionType.ToLower() == "tns")
                {
                    return new OracleDataProvider(_config.GetStagingDbSID(), _config.GetStagingDbUser(), _config.GetStagingDbPassword(), _config.GetStagingDbSchema(), _config.GetDatabaseCommandTimeoutSeconds());
                }
                else
                {
                    return new OracleDataProvider(_config.GetStagingDbServer(), _config.GetStagingDbPort(), _config.GetStagingDbSID(), _config.GetStagingDbUser(), _config.GetStagingDbPassword(), _config.GetStagingDbSchema(), _config.GetDatabaseCommandTimeoutSeconds());
                }

            }
            else
            {
                // With a trusted connection the overload without user name and password is used,
                // so any configured credentials are ignored.
                if (_config.GetIsStagingTrustedConnection())
                {
                    return new SqlDataProvider(_config.GetStagingDbServer(), _config.GetStagingDbSchema(), _config.GetStagingDbPort(), _config.GetDatabaseCommandTimeoutSeconds());
                }
                else
                {
                    return new SqlDataProvider(_config.GetStagingDbServer(), _config.GetStagingDbSchema(), _config.GetStagingDbUser(), _config.GetStagingDbPassword(), _config.GetStagingDbPort(), _config.GetDatabaseCommandTimeoutSeconds());
                }
            }


        }

        /// <summary>
        /// Mirrors GetStagingDatabaseProvider but reads the Wh settings; keep the two methods in
        /// step when changing either one.
        /// </summary>
        public IDBMSProvider GetWHDatabaseProvider()
        {
            if (_config.GetWhDbType() == 2)
            {
                string connectionType = _config.GetWhOraConnectionType();
                if ((!String.IsNullOrEmpty(connectionType)) && connectionType.ToLower() == "tns")
                {
                    return new OracleDataProvider(_config.GetWhDbSID(), _config.GetWhDbUser(), _config.GetWhDbPassword(), _config.GetWhDbSchema(), _config.GetDatabaseCommandTimeoutSeconds());
                }
                else
                {
                    return new OracleDataProvider(_config.GetWhDbServer(), _config.GetWhDbPort(), _config.GetWhDbSID(), _config.GetWhDbUser(), _config.GetWhDbPassword(), _config.GetWhDbSchema(), _config.GetDatabaseCommandTimeoutSeconds());
                }
            }
            else
            {
                if (_config.GetIsWhTrustedConnection())
                {
                    return new SqlDataProvider(_config.GetWhDbServer(), _config.GetWhDbSchema(), _config.GetWhDbPort(), _config.GetDatabaseCommandTimeoutSeconds());
                }
                else
                {
                    return new SqlDataProvider(_config.GetWhDbServer(), _config.GetWhDbSchema(), _config.GetWhDbUser(), _config.GetWhDbPassword(), _config.GetWhDbPort(), _config.GetDatabaseCommandTimeoutSeconds());
                }
            }
        }

        public IDataReceiver[] GetWSAReceiver()
        {
            List<IDataReceiver> receivers = new List<IDataReceiver>();
            string[] endpoints = _config.GetWSAUrl();
            // An empty endpoint list yields an empty array; every receiver gets the same
            // configuration object plus its own endpoint.
            foreach (string endpoint in endpoints)
            {
                receivers.Add(new WSAReceiver(_config, endpoint));
            }

            return receivers.ToArray();
        }


    }
}
