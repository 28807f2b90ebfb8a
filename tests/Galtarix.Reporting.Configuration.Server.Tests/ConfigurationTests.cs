/*
 * Tests the configuration program for ETL agents. On the form side, the main form creates a
 * configuration, its tree renames it and its pane lists it. On the model side, a configuration is
 * saved as XML in a folder, reopened through a fresh collection or reloaded, and refused when its
 * name or folder is already taken. The database editor copies settings, validation depends on the
 * server type, and web service endpoints are written to a targets file. Form tests run on their
 * own STA thread and reach private members through reflection. Each test works in a fresh
 * temporary folder that Dispose deletes.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using DevExpress.XtraEditors;
using DevExpress.XtraTreeList;
using Xunit;

namespace Galtarix.Reporting.Configuration.Server.Tests
{
    /// <summary>
    /// The configurations of ETL agents as the program's tree holds them, and the editors of the
    /// program's panes. The forms run under Xvfb.
    /// </summary>
    public class ConfigurationTests : IDisposable
    {
        /// <summary>
        /// A new folder per test instance keeps the saved files of the tests apart.
        /// </summary>
        private readonly string _folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());

        public ConfigurationTests()
        {
            Directory.CreateDirectory(_folder);
        }

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }

        /// <summary>
        /// Fills the first staging database, the first warehouse database and the first ETL
        /// settings so that the configuration saves. Staging uses a SQL login, and the warehouse is
        /// Oracle with no port set.
        /// </summary>
        private static void Complete(clsConfiguration configuration)
        {
            // A new configuration already holds one staging database, one warehouse database and
            // one ETL settings entry, so index 0 exists.
            clsStagingDB staging = configuration.StagingDB[0];
            staging.Server = "sql01";
            staging.DatabaseName = "Staging";
            staging.WindowsAuthentication = false;
            staging.UserName = "etl";
            staging.Password = "s3cret";
            clsWarehouseDB warehouse = configuration.WarehouseDB[0];
            warehouse.DBServerType = clsDatabase.ServerType.Oracle;
            warehouse.Server = "ora01";
            warehouse.UserName = "wh";
            warehouse.Password = "pw";
            warehouse.DatabaseName = "ORCL";
            warehouse.TargetShema = "DORVOLIN";
            configuration.ETLSettings[0].WSAUrls.Add("http://wsa/soap/wsa");
        }

        [Fact]
        public void NewConfigurationIsAddedToTheTreeAndRenamedInIt()
        {
            string name = null;
            object focused = null;
            Exception error = null;
            // WinForms controls need an STA thread. An exception on this thread would not fail the
            // test, so it is stored and asserted after Join.
            Thread ui = new Thread(() =>
            {
                try
                {
                    using (MainForm form = new MainForm())
                    {
                        form.Show();
                        // DoEvents runs the pending window messages so that the form finishes
                        // loading before the handler is called.
                        Application.DoEvents();
                        // The private toolbar handler is invoked with a null sender and null
                        // arguments, as a click would call it.
                        typeof(MainForm).GetMethod("btnNewConfiguration_ItemClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, null });
                        Application.DoEvents();
                        TreeList tree = (TreeList)typeof(MainForm).GetField("treeList1", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
                        // Column 0 of a node holds the configuration object itself.
                        focused = tree.FocusedNode.GetValue(0);
                        // The name editor is open on the new node; typing renames it.
                        TextEdit editor = tree.Controls[0].Controls.OfType<TextEdit>().Single();
                        editor.Text = "Plant A";
                        // The name is read at once, with no further events, so setting Text alone
                        // has renamed the configuration.
                        name = ((clsConfiguration)focused).Name;
                    }
                }
                catch (Exception e)
                {
                    error = e;
                }
            });
            ui.SetApartmentState(ApartmentState.STA);
            // As a background thread, a hung form cannot keep the test process alive past the
            // 60-second Join.
            ui.IsBackground = true;
            ui.Start();
            Assert.True(ui.Join(TimeSpan.FromSeconds(60)), "The form did not finish.");
            Assert.Null(error);
            Assert.IsType<clsConfiguration>(focused);
            Assert.Equal("Plant A", name);
        }

        [Fact]
        public void NewConfigurationIsListedInItsPaneWhereItsFolderIsChangedAndSaved()
        {
            int listed = -1;
            Exception error = null;
            Thread ui = new Thread(() =>
            {
                try
                {
                    using (MainForm form = new MainForm())
                    {
                        form.Show();
                        Application.DoEvents();
                        typeof(MainForm).GetMethod("btnNewConfiguration_ItemClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, null });
                        // The pane is handed the configuration after its list was read; it shows it once drawn.
                        TreeList pane = (TreeList)typeof(ctlConfigurations).GetField("tlConfigurations", BindingFlags.Instance | BindingFlags.NonPublic)
                            .GetValue(Descendants(form).OfType<ctlConfigurations>().Single());
                        // Polls for up to 50 × 20 ms, about one second, until the pane has drawn
                        // its node.
                        for (int i = 0; i < 50 && pane.Nodes.Count == 0; i++)
                        {
                            Application.DoEvents();
                            Thread.Sleep(20);
                        }
                        listed = pane.Nodes.Count;
                        // The folder chosen in the pane's Location cell, as its folder button sets it.
                        clsConfiguration configuration = (clsConfiguration)pane.Nodes[0].GetValue(0);
                        // Setting the cell changes the configuration's Location, and the check
                        // below shows the save landing in _folder.
                        pane.Nodes[0].SetValue(pane.Columns["colLocation"], _folder);
                        Complete(configuration);
                        configuration.Save();
                    }
                }
                catch (Exception e)
                {
                    error = e;
                }
            });
            ui.SetApartmentState(ApartmentState.STA);
            ui.IsBackground = true;
            ui.Start();
            Assert.True(ui.Join(TimeSpan.FromSeconds(60)), "The form did not finish.");
            Assert.Null(error);
            Assert.Equal(1, listed);
            Assert.True(File.Exists(Path.Combine(_folder, clsConfiguration.CONFIG_FILE_NAME)));
        }

        private static System.Collections.Generic.IEnumerable<Control> Descendants(Control parent)
        {
            // Yields every nested control depth first, each parent before its children, so a
            // control at any depth is found.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }

        [Fact]
        public void ConfigurationIsSavedRenamedReopenedAndDeleted()
        {
            clsConfigurations tree = new clsConfigurations();
            clsConfiguration configuration = tree.CreateConfiguration();
            // The first configuration created in an empty collection is numbered 1.
            Assert.Equal("Configuration 1", configuration.Name);
            configuration.Location = _folder;
            Complete(configuration);
            configuration.Save();
            string file = Path.Combine(_folder, clsConfiguration.CONFIG_FILE_NAME);
            Assert.True(File.Exists(file));
            Assert.Equal(clsNotifyPropertyChangedBase.enStatus.Saved, configuration.Status);

            configuration.Name = "Plant A";
            configuration.Save();
            XmlDocument xml = new XmlDocument();
            xml.Load(file);
            Assert.Equal("Plant A", xml.DocumentElement.GetAttribute("Name"));
            // The password is not written as plain text, yet reopening gives it back.
            Assert.NotEqual("s3cret", xml.SelectSingleNode("/Configuration/Databases/Staging/Password").InnerText);

            // A new collection reads the file from disk rather than reusing the object in memory.
            clsConfiguration reopened = new clsConfigurations().OpenConfiguration(_folder);
            Assert.Equal("Plant A", reopened.Name);
            Assert.Equal("s3cret", reopened.StagingDB[0].Password);
            Assert.False(reopened.StagingDB[0].WindowsAuthentication);
            Assert.Equal(clsDatabase.ServerType.Oracle, reopened.WarehouseDB[0].DBServerType);
            Assert.Equal("ORCL", reopened.WarehouseDB[0].DatabaseName);
            Assert.Equal("DORVOLIN", reopened.WarehouseDB[0].TargetShema);
            Assert.Equal("pw", reopened.WarehouseDB[0].Password);
            Assert.Equal(new[] { "http://wsa/soap/wsa" }, reopened.ETLSettings[0].WSAUrls);

            tree.DeleteConfiguration(configuration);
            // Deleting removes both the saved file and the tree's entry.
            Assert.False(File.Exists(file));
            Assert.Empty(tree.Configurations);
        }

        [Fact]
        public void ConfigurationWrittenWithoutWhitespaceIsOpenedAndReloadedWhole()
        {
            clsConfiguration configuration = new clsConfiguration("Plant A", _folder);
            Complete(configuration);
            configuration.WarehouseDB[0].Port = "1522";
            configuration.ETLSettings[0].TimeFrom = new TimeSpan(22, 30, 0);
            configuration.ETLSettings[0].WaitTime = "15";
            configuration.ETLSettings[0].WSAUrls.Add("http://wsa2/soap/wsa");
            configuration.Save();
            // The same settings, with no whitespace between the elements.
            string file = Path.Combine(_folder, clsConfiguration.CONFIG_FILE_NAME);
            XmlDocument xml = new XmlDocument();
            xml.Load(file);
            // OuterXml puts the whole document on one line, so the readers below must not depend
            // on whitespace nodes.
            File.WriteAllText(file, xml.OuterXml);

            // The name is left empty; Reload reads the settings from the file in the folder.
            clsConfiguration reloaded = new clsConfiguration("", _folder);
            reloaded.Reload();
            foreach (clsConfiguration read in new[] { new clsConfigurations().OpenConfiguration(_folder), reloaded })
            {
                // Staging's port was never set and reads back as 1433, while the warehouse keeps
                // the 1522 set above.
                Assert.Equal(new[] { "sql01", "1433", "Staging", "etl", "s3cret" },
                    new[] { read.StagingDB[0].Server, read.StagingDB[0].Port, read.StagingDB[0].DatabaseName, read.StagingDB[0].UserName, read.StagingDB[0].Password });
                Assert.False(read.StagingDB[0].WindowsAuthentication);
                Assert.Equal(new[] { "ora01", "1522", "wh", "pw", "ORCL", "DORVOLIN" },
                    new[] { read.WarehouseDB[0].Server, read.WarehouseDB[0].Port, read.WarehouseDB[0].UserName, read.WarehouseDB[0].Password, read.WarehouseDB[0].DatabaseName, read.WarehouseDB[0].TargetShema });
                Assert.Equal(new TimeSpan(22, 30, 0), read.ETLSettings[0].TimeFrom);
                Assert.Equal("15", read.ETLSettings[0].WaitTime);
                Assert.Equal(new[] { "http://wsa/soap/wsa", "http://wsa2/soap/wsa" }, read.ETLSettings[0].WSAUrls);
            }
        }

        [Fact]
        public void NamesAndFoldersAlreadyTakenAreRefused()
        {
            clsConfigurations tree = new clsConfigurations();
            clsConfiguration first = tree.CreateConfiguration();
            // A new configuration does not take the name of an open one.
            Assert.Equal("Configuration 2", tree.CreateConfiguration().Name);
            first.Location = _folder;
            Complete(first);
            first.Save();

            // Nor is it saved over the configuration another one saved in its folder.
            clsConfiguration second = tree.Configurations[1];
            second.Location = _folder;
            Complete(second);
            // Saving into a folder where another configuration was saved throws, and the file
            // keeps the first configuration's name.
            Assert.Throws<Exception>(() => second.Save());
            Assert.Equal("Configuration 1", new clsConfigurations().OpenConfiguration(_folder).Name);

            // And a folder that is open already is not opened twice.
            clsConfigurations other = new clsConfigurations();
            other.OpenConfiguration(_folder);
            // A second collection may open the folder once, but a second open of the same folder
            // within it throws.
            Assert.Throws<Exception>(() => other.OpenConfiguration(_folder));
        }

        [Fact]
        public void DatabaseSettingsAreCopiedFromTheOtherDatabase()
        {
            clsConfiguration configuration = new clsConfiguration("Plant A", _folder);
            Complete(configuration);
            clsDatabase staging = configuration.StagingDB[0];
            using (ctlDatabase editor = new ctlDatabase())
            {
                editor.Database = staging;
                // Staging takes the warehouse's server type, server, port, user, password and
                // schema but keeps its own database name. The warehouse port was never set, and it
                // shows here as 1521 for an Oracle database.
                editor.CopyConfiguration();
            }
            Assert.Equal(clsDatabase.ServerType.Oracle, staging.DBServerType);
            Assert.Equal("ora01", staging.Server);
            Assert.Equal("1521", staging.Port);
            Assert.Equal("wh", staging.UserName);
            Assert.Equal("pw", staging.Password);
            Assert.Equal("DORVOLIN", staging.TargetShema);
            Assert.Equal("Staging", staging.DatabaseName);

            clsDatabase warehouse = configuration.WarehouseDB[0];
            staging.Password = "other";
            using (ctlDatabase editor = new ctlDatabase())
            {
                editor.Database = warehouse;
                // Copying credentials into the warehouse takes staging's changed password, while
                // the warehouse server stays unchanged.
                editor.CopyCredentilas();
            }
            Assert.Equal("other", warehouse.Password);
            Assert.Equal("ora01", warehouse.Server);
        }

        [Fact]
        public void DatabaseSettingsAreCompleteOnlyWithWhatTheirServerTypeNeeds()
        {
            clsStagingDB database = new clsStagingDB();
            database.Server = "sql01";
            database.DatabaseName = "Staging";
            // A server and a database name are enough while Windows authentication is on; a SQL
            // login also needs a user and a password, and a non-numeric port fails.
            Assert.True(database.Validate());
            database.WindowsAuthentication = false;
            Assert.False(database.Validate());
            database.UserName = "etl";
            database.Password = "s3cret";
            Assert.True(database.Validate());
            database.Port = "x";
            Assert.False(database.Validate());

            database.DBServerType = clsDatabase.ServerType.Oracle;
            database.OracleConnectionType = clsDatabase.enOracleConnectionType.TNS;
            database.UserName = "etl";
            database.Password = "s3cret";
            database.DatabaseName = "STAGE";
            // An Oracle TNS connection also needs a target schema.
            Assert.False(database.Validate());
            database.TargetShema = "DORVOLIN";
            // Through TNS neither server nor port is needed.
            Assert.True(database.Validate());
            database.OracleConnectionType = clsDatabase.enOracleConnectionType.Basic;
            // The same values fail with the Basic connection type; server 'sql01' and port 'x' are
            // still set from above.
            Assert.False(database.Validate());
        }

        [Fact]
        public void WebServiceEndpointIsSavedForTheReportingClients()
        {
            // The editor saves the tool into targets.xml in the configuration folder.
            clsWSAServerTool tool = new clsWSAServerTool { ConfigurationFolder = _folder, WSAUrl = "http://wsa1/soap/wsa" };
            using (ctlWsa editor = new ctlWsa())
            {
                editor.WSAServerTool = tool;
                editor.Save();
                tool.AppId = "scan";
                tool.WSAUrl = "http://wsa2/soap/wsa";
                editor.Save();
                tool.AppId = "";
                tool.WSAUrl = "http://wsa3/soap/wsa";
                editor.Save();
            }
            XmlDocument targets = new XmlDocument();
            targets.Load(Path.Combine(_folder, "targets.xml"));
            // Three saves leave two targets. A save replaces the target with the same app id and
            // adds a target for a new app id, so the empty app id now holds the third URL. The
            // empty app id is listed first.
            Assert.Equal(new[] { "|http://wsa3/soap/wsa", "scan|http://wsa2/soap/wsa" },
                targets.GetElementsByTagName("target").Cast<XmlElement>().Select(t => t.GetAttribute("appId") + "|" + t.InnerText).ToArray());

            tool.WSAUrl = "wsa4";
            // A value that is not an absolute URL makes the tool's own Save throw exactly
            // Exception.
            Assert.Throws<Exception>(() => tool.Save());
        }
    }
}
