/*
 * Tests the reporting ETL agent. The agent reads the configuration program's saved file through a
 * registry key, checks an operating window that may span midnight, and decides failover between
 * agent instances on the warehouse's etl_failover row. Other tests cover collapsing staged batch
 * edits into fact rows, building temp table DDL, the licence check, and mapping received messages
 * into staging tables. Database providers, receivers and configurations are mostly Moq mocks, with
 * their callbacks capturing the SQL run or the tables bulk copied.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO;
using System.Net;
using System.Reflection;
using Galtarix.Reporting.Configuration.Server;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Licensing;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.Staging;
using Galtarix.Reporting.ETLAgent.Staging.DataTables;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Microsoft.Win32;
using Moq;
using Xunit;
using Semaphore = Galtarix.Reporting.ETLAgent.Services.Semaphore;

namespace Galtarix.Reporting.ETLAgent.Tests
{
    /// <summary>
    /// The ETL agent's configuration, as the reporting server configuration program saves it and
    /// the agent finds it through its registry key.
    /// </summary>
    public class ConfigurationTests : IDisposable
    {
        private readonly string _folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        /// <summary>
        /// A unique service name gives each test its own registry key.
        /// </summary>
        private readonly string _service = "Agent" + Guid.NewGuid().ToString("N");

        public ConfigurationTests()
        {
            Directory.CreateDirectory(Path.Combine(_folder, "Config"));
            // ConfigPath points at _folder while the file is saved under its Config subfolder, so
            // the agent appends 'Config' itself.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\Reporting\" + _service))
            {
                key.SetValue("ConfigPath", _folder);
            }
        }

        public void Dispose()
        {
            // With false, the delete does not throw if the key is already gone.
            Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\Galtarix\Reporting\" + _service, false);
            Directory.Delete(_folder, true);
        }

        [Fact]
        public void AgentReadsTheConfigurationSavedForItsRegistryPath()
        {
            clsConfiguration saved = new clsConfiguration("Plant A", Path.Combine(_folder, "Config"));
            clsStagingDB staging = saved.StagingDB[0];
            staging.DBServerType = clsDatabase.ServerType.Oracle;
            staging.OracleConnectionType = clsDatabase.enOracleConnectionType.TNS;
            staging.UserName = "etl";
            staging.Password = "s3cret";
            staging.DatabaseName = "STAGE";
            staging.TargetShema = "DORVOLIN";
            clsWarehouseDB warehouse = saved.WarehouseDB[0];
            warehouse.Server = "sql01";
            warehouse.Port = "1444";
            warehouse.WindowsAuthentication = false;
            warehouse.UserName = "wh";
            warehouse.Password = "pw";
            warehouse.DatabaseName = "Warehouse";
            saved.ETLSettings[0].TimeFrom = new TimeSpan(22, 0, 0);
            saved.ETLSettings[0].TimeTo = new TimeSpan(6, 0, 0);
            saved.ETLSettings[0].WaitTime = "15";
            saved.ETLSettings[0].PurgeInterval = "30";
            saved.ETLSettings[0].WSAUrls.Add("http://wsa1/soap/wsa");
            saved.ETLSettings[0].WSAUrls.Add("http://wsa2/soap/wsa");
            saved.Save();

            XmlFileConfiguration config = new XmlFileConfiguration(_service);

            Assert.Equal(Path.Combine(_folder, "Config", "Configuration.xml"), config.GetConfigurationFilePath());
            // The database type comes back as the int value of the DBMSItem enum.
            Assert.Equal((int)DBMSItem.DBMSType.Oracle, config.GetStagingDbType());
            Assert.Equal("TNS", config.GetStagingOraConnectionType());
            // For Oracle, the DatabaseName setting is read back as the SID.
            Assert.Equal("STAGE", config.GetStagingDbSID());
            Assert.Equal("DORVOLIN", config.GetStagingDbSchema());
            Assert.Equal("etl", config.GetStagingDbUser());
            Assert.Equal("s3cret", config.GetStagingDbPassword());
            Assert.Equal((int)DBMSItem.DBMSType.SqlServer, config.GetWhDbType());
            Assert.Equal("sql01", config.GetWhDbServer());
            // The port string is parsed to an int.
            Assert.Equal(1444, config.GetWhDbPort());
            Assert.False(config.GetIsWhTrustedConnection());
            // For SQL Server, the warehouse schema is the configured database name.
            Assert.Equal("Warehouse", config.GetWhDbSchema());
            Assert.Equal("pw", config.GetWhDbPassword());
            // The start and end come back as DateTime values, and only their time of day is
            // compared.
            Assert.Equal(new TimeSpan(22, 0, 0), config.GetOperatingTimeStart().TimeOfDay);
            Assert.Equal(new TimeSpan(6, 0, 0), config.GetOperatingTimeEnd().TimeOfDay);
            // The wait time of 15 is in minutes and comes back as 900 seconds.
            Assert.Equal(15 * 60, config.GetWaitTimeBetweenJobsSec());
            Assert.Equal(30, config.GetPurgeIntervalForFieldData());
            Assert.Equal(new[] { "http://wsa1/soap/wsa", "http://wsa2/soap/wsa" }, config.GetWSAUrl());

            // An Oracle staging database through TNS, a SQL Server warehouse with a SQL login.
            DBProviderFactory factory = new DBProviderFactory(config);
            Assert.IsType<OracleDataProvider>(factory.GetStagingDatabaseProvider());
            Assert.IsType<SqlDataProvider>(factory.GetWHDatabaseProvider());
        }

        [Fact]
        public void OperatingTimeHoldsTheWindowAlsoAcrossMidnight()
        {
            TimeSpan now = DateTime.Now.TimeOfDay;
            // The time of day so many hours from now.
            Func<double, DateTime> at = hours => DateTime.Today + TimeSpan.FromTicks(((now + TimeSpan.FromHours(hours)).Ticks % TimeSpan.TicksPerDay + TimeSpan.TicksPerDay) % TimeSpan.TicksPerDay);

            Assert.True(IsOperatingTime(at(-1), at(1)));
            Assert.False(IsOperatingTime(at(1), at(2)));
            // A start after the end is a window through midnight: all but the hours between end
            // and start.
            Assert.True(IsOperatingTime(at(2), at(1)));
            // Start at +1 h and end at -1 h is the window through midnight that excludes the two
            // hours around now.
            Assert.False(IsOperatingTime(at(1), at(-1)));
        }

        /// <summary>
        /// Calls the service's private IsOperatingTime with a configuration mock that supplies only
        /// the start and end.
        /// </summary>
        private static bool IsOperatingTime(DateTime start, DateTime end)
        {
            Mock<IConfiguration> config = new Mock<IConfiguration>();
            config.Setup(c => c.GetOperatingTimeStart()).Returns(start);
            config.Setup(c => c.GetOperatingTimeEnd()).Returns(end);
            WarehouseETLService service = new WarehouseETLService(config.Object);
            return (bool)typeof(WarehouseETLService).GetMethod("IsOperatingTime", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(service, null);
        }
    }

    /// <summary>
    /// Which agent instance is the primary one, decided on the warehouse's etl_failover row.
    /// </summary>
    public class FailoverTests
    {
        /// <summary>
        /// Collects every non-query SQL text that the failover code runs; xUnit builds a new class
        /// instance, and so a new list, for each test.
        /// </summary>
        private readonly List<string> _executed = new List<string>();
        /// <summary>
        /// The expected agent id is the host name, an underscore and the name passed to
        /// CheckInDatabases.
        /// </summary>
        private readonly string _me = Dns.GetHostName() + "_agent";

        /// <summary>
        /// The mock answers the primary's id for the scalar query on etl_agent_id. For the select
        /// on dt_last_activity it answers one row holding the last activity and the database's own
        /// now, and it records each non-query.
        /// </summary>
        private IDBMSProvider Warehouse(string primary, DateTime lastActivity, DateTime? dbNow = null)
        {
            Mock<IDBMSProvider> provider = new Mock<IDBMSProvider>();
            provider.Setup(p => p.ExecuteScalarString(It.Is<string>(s => s.Contains("etl_agent_id")), It.IsAny<IDataParameter[]>())).Returns(primary);
            DataTable row = new DataTable();
            row.Columns.Add("dt_last_activity", typeof(DateTime));
            row.Columns.Add("dt_db_now", typeof(DateTime));
            row.Rows.Add(lastActivity, dbNow ?? DateTime.Now);
            // The lambda hands out a fresh reader on each call, since a reader can be read only
            // once.
            provider.Setup(p => p.Select(It.Is<string>(s => s.Contains("dt_last_activity")))).Returns(() => row.CreateDataReader());
            provider.Setup(p => p.ExecuteNonQuery(It.IsAny<string>())).Callback<string>(_executed.Add).Returns(1);
            return provider.Object;
        }

        [Fact]
        public void AgentBecomesPrimaryWhenNoneIsRegistered()
        {
            // With no primary registered, the agent writes its own id into etl_failover. The 300
            // sits between the 10-second silence that is kept and the 10-minute silence that is
            // taken over in the next test.
            Semaphore.GetInstance().CheckInDatabases("agent", Warehouse("", DateTime.Now), 300);

            Assert.True(Semaphore.GetInstance().IsMePrimary);
            Assert.Contains("update etl_failover set etl_agent_id = '" + _me + "'", _executed);
        }

        [Fact]
        public void AgentTakesOverOnlyFromASilentPrimary()
        {
            Semaphore.GetInstance().CheckInDatabases("agent", Warehouse("otherhost_agent", DateTime.Now.AddSeconds(-10)), 300);
            Assert.False(Semaphore.GetInstance().IsMePrimary);
            Assert.DoesNotContain(_executed, s => s.Contains("etl_agent_id ="));

            Semaphore.GetInstance().CheckInDatabases("agent", Warehouse("otherhost_agent", DateTime.Now.AddMinutes(-10)), 300);
            Assert.True(Semaphore.GetInstance().IsMePrimary);
            Assert.Contains("update etl_failover set etl_agent_id = '" + _me + "'", _executed);
        }

        [Fact]
        public void PrimarySilenceIsMeasuredOnTheDatabaseClock()
        {
            // The database server's clock runs five hours behind the agent's.
            DateTime dbNow = DateTime.Now.AddHours(-5);
            // Measured on the agent's clock, the primary was last seen five hours ago, yet
            // measured against dt_db_now it was only 10 seconds ago, so it keeps the role.
            Semaphore.GetInstance().CheckInDatabases("agent", Warehouse("otherhost_agent", dbNow.AddSeconds(-10), dbNow), 300);

            Assert.False(Semaphore.GetInstance().IsMePrimary);
            Assert.DoesNotContain(_executed, s => s.Contains("etl_agent_id ="));
        }
    }

    /// <summary>
    /// Staging rows transformed into warehouse fact rows.
    /// </summary>
    public class WarehouseTransformTests
    {
        [Fact]
        public void BatchEditStagedTwiceGivesOneFactRow()
        {
            DataTable staged = new DataTable();
            staged.Columns.Add("batch_edit_id", typeof(string));
            staged.Columns.Add("action_datetime", typeof(DateTime));
            staged.Rows.Add("BE-1", new DateTime(2024, 3, 7, 14, 7, 5));
            staged.Rows.Add("BE-1", new DateTime(2024, 3, 8, 9, 0, 0));
            staged.Rows.Add("BE-2", new DateTime(2024, 3, 8, 9, 0, 0));
            // The first of the three result tables receives the batch edit fact rows.
            DataTable[] result = { new DataTable(), new DataTable(), new DataTable() };

            new TransformBatchEdit(new Mock<IDBMSProvider>().Object, 7).Transform(staged.CreateDataReader(), result);

            // BE-1 staged twice yields a single fact row, so each batch edit id appears once.
            Assert.Equal(new object[] { "BE-1", "BE-2" }, result[0].Rows.Cast<DataRow>().Select(r => r["batch_edit_id"]));
            // date_key is the action date as a yyyyMMdd integer, taken here from the BE-1 row
            // staged first.
            Assert.Equal(20240307, result[0].Rows[0]["date_key"]);
        }
    }

    /// <summary>
    /// The temp tables that the staged and transformed rows are bulk copied into.
    /// </summary>
    public class TempTableTests
    {
        [Fact]
        public void DecimalAndDoubleColumnsKeepTheirDigits()
        {
            DataTable schema = new DataTable();
            schema.Columns.Add("amount", typeof(decimal));
            schema.Columns.Add("rate", typeof(double));

            // Decimal maps to DECIMAL(38,10) and double to FLOAT; the exact string includes the
            // spaces before each comma and the closing parenthesis.
            Assert.Equal("create table [tmp]([amount] DECIMAL(38,10) ,[rate] FLOAT )", new SqlDataProvider("srv", "db", 1433, 30).GetTableDDL("tmp", schema));
        }

        [Fact]
        public void DocumentFieldRowsGetATempTable()
        {
            DataTable fields = new DataTableFactory().CreateTable(typeof(StatusKcDocField), "status_kc_doc_field");

            // The int column is INT in SQL Server DDL, with bracketed names, and NUMBER(10) in
            // Oracle DDL, with bare names.
            Assert.Contains("[is_sys_extracted] INT ,", new SqlDataProvider("srv", "db", 1433, 30).GetTableDDL("tmp", fields));
            Assert.Contains("is_sys_extracted NUMBER(10),", new OracleDataProvider("orcl", "etl", "pw", "etl", 30).GetTableDDL("tmp", fields));
        }
    }

    public class LicenseTests
    {
        [Fact]
        public void LicenceServerRefusesTheETLLicence()
        {
            // The check runs against whatever licence server the environment provides, and this
            // test expects a refusal.
            Assert.False(LicensePool.IsLicenseOk());
        }
    }

    /// <summary>
    /// Messages received from the web service queue, mapped into the staging tables.
    /// </summary>
    public class MessageMappingTests
    {
        [Fact]
        public void ReceivedBatchActionIsMappedIntoTheStagingTables()
        {
            KcBatchAction action = new KcBatchAction();
            action.KcBatchActionId = "BA-1";
            action.SessionKcBatchId = "B-7";
            action.SessionModuleId = "scan.exe";
            action.SessionMachineName = "PC01";
            action.SessionSiteName = "Plant A";
            action.SessionEndDatetime = new DateTime(2024, 3, 7, 14, 7, 5);
            action.StatusNextModule = "Validation";
            StatusKcDoc document = new StatusKcDoc();
            document.KcDocId = "D-1";
            document.ClassFormType = "Invoice";
            StatusKcDocField field = new StatusKcDocField();
            field.FieldName = "Amount";
            field.FieldValue = "12.50";
            field.ConfCharNum = 4;
            document.SetStatusKcDocFieldList(new List<IStatusKcDocField> { field });
            action.SetStatusKcDocList(new List<IStatusKcDoc> { document });

            List<object> data = new List<object> { action };
            List<string> correlations = new List<string> { "c1" };
            Mock<IDataReceiver> receiver = new Mock<IDataReceiver>();
            // Moq hands back through the out parameters the lists that data and correlations hold
            // at setup.
            receiver.Setup(r => r.Receive(out data, out correlations));
            // DefaultValue.Mock makes unconfigured members that return interfaces give mocks
            // instead of null.
            Mock<IDBMSProvider> warehouse = new Mock<IDBMSProvider> { DefaultValue = DefaultValue.Mock };
            Mock<IDBMSProvider> staging = new Mock<IDBMSProvider> { DefaultValue = DefaultValue.Mock };
            DataTable workstations = null;
            // Copying keeps the rows as they were at the call; a later bulk copy would overwrite
            // the capture.
            staging.Setup(p => p.ExecuteBulkCopyTask(It.IsAny<string>(), It.IsAny<DataTable>())).Callback<string, DataTable>((name, table) => workstations = table.Copy());

            ReceiveWSADataTask task = new ReceiveWSADataTask(receiver.Object, warehouse.Object, staging.Object);
            Assert.Equal(1, task.Execute());

            DataRow batch = Assert.Single(task.t_kc_batch_action.Rows.Cast<DataRow>());
            Assert.Equal("BA-1", batch["kc_batch_action_id"]);
            Assert.Equal("Validation", batch["status_next_module"]);
            DataRow doc = Assert.Single(task.t_status_kc_doc.Rows.Cast<DataRow>());
            Assert.Equal("D-1", doc["kc_doc_id"]);
            Assert.Equal("Invoice", doc["class_form_type"]);
            // The document row takes the batch id of its action's session.
            Assert.Equal("B-7", doc["session_kc_batch_id"]);
            DataRow docField = Assert.Single(task.t_status_kc_doc_field.Rows.Cast<DataRow>());
            Assert.Equal("Amount", docField["field_name"]);
            Assert.Equal("12.50", docField["field_value"]);
            Assert.Equal(4, docField["conf_char_num"]);
            // The field row takes the id of its document.
            Assert.Equal("D-1", docField["kc_doc_id"]);
            // The workstations are loaded into staging right away.
            DataRow workstation = Assert.Single(workstations.Rows.Cast<DataRow>());
            Assert.Equal("PC01", workstation["machine_name"]);
            Assert.Equal("Plant A", workstation["site_name"]);
        }

        [Fact]
        public void BatchEditOfFolderActsIsStagedAtTheTimeOfItsLastAct()
        {
            BatchEdit edit = new BatchEdit();
            edit.BatchEditId = "BE-1";
            ChangeDetailsFolderAct folderAct = new ChangeDetailsFolderAct();
            folderAct.ActionDatetime = new DateTime(2024, 3, 7, 14, 7, 5);
            edit.SetChangeDetailsFolderActList(new List<IChangeDetailsFolderAct> { folderAct });

            List<object> data = new List<object> { edit };
            List<string> correlations = new List<string> { "c1" };
            Mock<IDataReceiver> receiver = new Mock<IDataReceiver>();
            receiver.Setup(r => r.Receive(out data, out correlations));
            Mock<IDBMSProvider> staging = new Mock<IDBMSProvider> { DefaultValue = DefaultValue.Mock };
            DataTable staged = null;
            // Only the table named batch_edit is captured.
            staging.Setup(p => p.ExecuteBulkCopyTask(It.IsAny<string>(), It.Is<DataTable>(t => t.TableName == "batch_edit"))).Callback<string, DataTable>((name, table) => staged = table.Copy());

            Assert.Equal(1, new PrepareStagingDataTask(staging.Object, receiver.Object, new Mock<IConfiguration>().Object).Execute());

            // With one folder act, that act is the last, so its time becomes the staged
            // action_datetime.
            Assert.Equal(new DateTime(2024, 3, 7, 14, 7, 5), Assert.Single(staged.Rows.Cast<DataRow>())["action_datetime"]);
        }
    }
}
