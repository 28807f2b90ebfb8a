/*
 * Round-trips database properties in two ways. AutomaticUpdate and RelationalConnectionObject go
 * through their XML Save and Load, as a database settings file stores them, and DatabaseProperties
 * goes through DataContractSerializer, as it crosses the service contract. RelationalDatabase
 * builds one fully populated set of properties for the tests to share. The read loop dispatches on
 * element names, so each Load must consume its own element and leave the reader where the loop can
 * still find TotalRecords. The last test checks the instance-type description lookup.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;
using System.Text;
using System.Xml;
using Galtarix.QUANODOR;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.Global.Tests
{
    public class DatabaseSettingsTests
    {
        private static DatabaseProperties RelationalDatabase()
        {
            // Every part is filled in, with column titles and masks, a substitution pair, a weekly
            // update and a relational connection, so each round trip has content to compare.
            var properties = new DatabaseProperties { DatabaseName = "Vendors", DatabaseType = eDatabaseType.RelationalDBServer, RevisionNumber = 3, DatabaseStatus = eDatabaseConfigurationStatus.Ready };
            properties.ColumnInformation.ColumnTitle.AddRange(new[] { "Name", "City" });
            properties.ColumnInformation.ColumnMask.AddRange(new[] { true, false });
            properties.SubstitutionPairs.Add(new SubstitutionPair("str.", "strasse"));
            properties.AutomaticUpdate = new AutomaticUpdate { UseAutomaticUpdate = true, UpdateType = eAutomaticUpdateType.eWeekly };
            properties.AutomaticUpdate.UpdateAt.Add(new DayAndHour(DayOfWeek.Monday, 6, 30));
            // The password bytes are marked as not clear text, and the reader is expected to
            // report them as encrypted through passwordEncrypted.
            properties.RelationalDatabaseSettings = new RelationalConnectionObject { Servername = "sql1", Database = "erp", ViewOrTable = "vVendors", Username = "reader", Password = new byte[] { 9, 8, 7 }, PasswordIsClearText = false };
            return properties;
        }

        // The settings file of a database, written and read as the server's Database class does.
        [Fact]
        public void AutomaticUpdateAndConnectionWrittenToSettingsFileAndReadBack()
        {
            DatabaseProperties source = RelationalDatabase();
            var text = new StringBuilder();
            using (XmlWriter writer = XmlWriter.Create(text, new XmlWriterSettings { Indent = true }))
            {
                writer.WriteStartElement("Database");
                source.AutomaticUpdate.Save(writer);
                source.RelationalDatabaseSettings.Save(writer);
                writer.WriteElementString("TotalRecords", "12");
                writer.WriteEndElement();
            }

            AutomaticUpdate update = null;
            RelationalConnectionObject connection = null;
            string totalRecords = null;
            bool passwordEncrypted = false;
            var reader = new XmlTextReader(new StringReader(text.ToString()));
            // Read is called again after each Load, so a Load that stopped inside its element
            // would let the switch match an inner element name.
            while (reader.Read())
            {
                switch (reader.Name)
                {
                    case "AutomaticUpdateSettings":
                        update = new AutomaticUpdate();
                        update.Load(reader);
                        break;
                    case "RelationalConnectionSettings":
                        connection = new RelationalConnectionObject();
                        // passwordEncrypted is passed by ref and set from what the file recorded
                        // about the password.
                        connection.Load(reader, ref passwordEncrypted);
                        break;
                    case "TotalRecords":
                        totalRecords = reader.ReadElementContentAsString();
                        break;
                }
            }

            // These checks need the loaded objects to compare equal to the saved ones, field by
            // field.
            Assert.Equal(source.AutomaticUpdate, update);
            Assert.Equal(source.RelationalDatabaseSettings, connection);
            Assert.Equal(new byte[] { 9, 8, 7 }, connection.Password);
            Assert.True(passwordEncrypted);
            Assert.Equal("12", totalRecords);
        }

        [Fact]
        public void ClearTextPasswordReadBackIsReportedAsNotEncrypted()
        {
            // PasswordIsClearText is not set here, and the read-back must report the password as
            // not encrypted.
            var connection = new RelationalConnectionObject { Servername = "sql1", Password = new byte[] { 1 } };
            var text = new StringBuilder();
            using (XmlWriter writer = XmlWriter.Create(text))
            {
                connection.Save(writer);
            }
            var reader = XmlReader.Create(new StringReader(text.ToString()));
            // Save wrote the connection as the only top-level element, so MoveToContent puts the
            // reader on it.
            reader.MoveToContent();
            // Starting at true proves that Load sets the flag to false rather than leaving it
            // untouched.
            bool passwordEncrypted = true;

            new RelationalConnectionObject().Load(reader, ref passwordEncrypted);

            Assert.False(passwordEncrypted);
        }

        [Fact]
        public void PropertiesCrossTheServiceContract()
        {
            DatabaseProperties source = RelationalDatabase();
            var serializer = new DataContractSerializer(typeof(DatabaseProperties));
            var stream = new MemoryStream();
            serializer.WriteObject(stream, source);
            // The stream is rewound so that ReadObject starts at the first byte written.
            stream.Position = 0;
            var received = (DatabaseProperties)serializer.ReadObject(stream);

            Assert.Equal(source.ColumnInformation, received.ColumnInformation);
            Assert.Equal(source.AutomaticUpdate, received.AutomaticUpdate);
            Assert.Equal(source.RelationalDatabaseSettings, received.RelationalDatabaseSettings);
            Assert.Equal("strasse", received.SubstitutionPairs[0].ReplaceText);
            Assert.Equal(eDatabaseConfigurationStatus.Ready, received.DatabaseStatus);
        }

        [Fact]
        public void InstanceTypeDescribedFromResourcesAndCombinedTypeRefused()
        {
            Assert.Equal("Master node", eInstanceTypeToString.GetInstanceTypeDescription(eInstanceType.MasterNode));
            // A combination of two instance types has no description and must throw.
            Assert.Throws<Exception>(() => eInstanceTypeToString.GetInstanceTypeDescription(eInstanceType.MasterNode | eInstanceType.SlaveNode));
        }
    }
}
