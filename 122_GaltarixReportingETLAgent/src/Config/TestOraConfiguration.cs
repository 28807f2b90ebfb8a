/*
 * Supplies a fixed set of settings for the ETL agent. File locations come from a PathInfo built
 * over a registry key. The web-service address, batch size, poll interval and the connection
 * settings for the staging and warehouse databases are returned as literal values. No getter
 * changes state, so once the constructor has built _pathInfo, callers may ask for values in any
 * order.
 */
namespace Galtarix.Reporting.ETLAgent.Config
{
    public class TestOraConfiguration
    {
        /// <summary>
        /// Set once in the constructor and never replaced; the three path getters all delegate to
        /// it.
        /// </summary>
        PathInfo _pathInfo;
        public TestOraConfiguration()
        {
            // The registry reader is passed to PathInfo together with a relative folder, a folder
            // name and an XML file name. PathInfo works out the log, log configuration and config
            // file paths from these inputs.
            RegistryUtil regUtil=new RegistryUtil("SOFTWARE\\Galtarix\\Reporting\\ETLAgent\\");
            _pathInfo = new PathInfo(regUtil, "Galtarix\\Reporting\\ETLAgent\\","DorvolinReporting","DorvolinReportingETL.xml");
        }

        public string GetLogFilePath()
        {
            return _pathInfo.GetLogFilePath();
        }
        public string GetLogConfigPath()
        {
            return _pathInfo.GetLog4NetFilePath();
        }
        public string GetConfigurationPath()
        {
            return _pathInfo.GetConfigFilePath();
        }
        public string GetWSAUrl()
        {
            return "http://localhost:8081/soap/tsl";            
        }
        public int GetWSABatchSize()
        {
            return 1000; 
        }
        public string GetStagingDbServer()
        {
            return "172.20.148.155";            
        }
        public string GetStagingDbUser()
        {
            return "galtarix_reporting";            
        }
        public string GetStagingDbPassword()
        {
            return "<password>";
        }            
        public string GetStagingDbSchema()
        {
            return "galtarix_reporting";            
        }
        public string GetStagingDbSID()
        {            
            return "xe";            
        }
        public int GetStagingDbPort()
        {
            return 1521;
        }
        /// <summary>
        /// The staging and warehouse settings differ only in this type code: 1 here, and 2 from
        /// GetWhDbType.
        /// </summary>
        public int GetStagingDbType()
        {
            return 1;            
        }      
        /// <summary>
        /// Both databases use a user name and password instead of a trusted connection.
        /// </summary>
        public bool GetIsStagingTrustedConnection()
        {
            return false;
        }

        public int GetMQ2StagingPollIntervalSec()
        {
            return 30;
        }

        public string GetWhDbServer()
        {
            return "172.20.148.155";                    
        }
        public string GetWhDbUser()
        {
            return "galtarix_reporting";            
        }
        public string GetWhDbPassword()
        {
            return "<password>";           
        }      
        public string GetWhDbSchema()
        {
            return "galtarix_reporting";            
        }
        public string GetWhDbSID()
        {            
            return "xe";            
        }
        public int GetWhDbPort()
        {
            return 1521;
        }
        public int GetWhDbType()
        {
            return 2;            
        }
        public bool GetIsWhTrustedConnection()
        {
            return false;
        }   
    }
}
