/*
 * Holds the configuration and the runtime state of one database as a data contract whose
 * serialized members follow a fixed order. The default constructor gives every property a starting
 * value: a text-file source split on semicolons, case ignored, a caption line expected, inactive,
 * status Created and a one-hour on-demand timer. The copy constructor always takes the settings
 * from another instance and, on request, also its state members. Equals compares the same two
 * groups. Both methods treat the same eight members as state, so a member moved between the groups
 * has to be moved in both.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR
{
    #region Datenverträge
    //---------------------------------------------------------------------------//
    // Datenverträge
    //---------------------------------------------------------------------------//
    [DataContract]
    public class DatabaseProperties
    {
        /// <summary>
        /// The Order values 1 to 26 fix where each member appears in serialized output, so a new
        /// serialized member needs its own new number.
        /// </summary>
        [DataMember(Order = 1)]
        public String DatabaseName { get; set; }
        [DataMember(Order = 2)]
        public String DatabaseSource { get; set; }
        [DataMember(Order = 3)]
        public bool IgnoreCase { get; set; }
        [DataMember(Order = 4)]
        public bool FirstLineContainsCaption { get; set; }
        [DataMember(Order = 5)]
        public String FieldDelimiter { get; set; }
        [DataMember(Order = 6)]
        public String SubfieldDelimiter { get; set; }
        [DataMember(Order = 7)]
        public String IgnoreCharacters { get; set; }
        [DataMember(Order = 8)]
        public ColumnInfo ColumnInformation { get; set; }
        [DataMember(Order = 9)]
        public List<SubstitutionPair> SubstitutionPairs { get; set; }
        [DataMember(Order = 10)]
        public AutomaticUpdate AutomaticUpdate { get; set; }
        [DataMember(Order = 11)]
        public bool DatabaseIsActive { get; set; }
        [DataMember(Order = 12)]
        public bool LoadDatabaseOnDemand { get; set; }
        [DataMember(Order = 13)]
        public TimeSpan LoadOnDemandTimer { get; set; }
        [DataMember(Order = 14)]
        public eDatabaseConfigurationStatus DatabaseStatus { get; set; }
        [DataMember(Order = 15)]
        public String DatabaseHash { get; set; }
        [DataMember(Order = 16)]
        public int RevisionNumber { get; set; }
        [DataMember(Order = 17)]
        public bool UseUploadedFile { get; set; }
        [DataMember(Order = 18)]
        public eDatabaseType DatabaseType { get; set; }
        [DataMember(Order = 19)]
        public bool GoInErrorStateWhenImportFails { get; set; }
        [DataMember(Order = 20)]
        public long NumberOfRecords { get; set; }
        [DataMember(Order = 21)]
        public RelationalConnectionObject RelationalDatabaseSettings { get; set; }
        [DataMember(Order = 22)]
        public TimeSpan LastImportDurationTime { get; set; }
        [DataMember(Order = 23)]
        public DateTime LastImportTime { get; set; }
        [DataMember(Order = 24)]
        public eClusterNodeStatus ClusterNodeStatus { get; set; }
        [DataMember(Order = 25)]
        public eServerType ServerType { get; set; }
        [DataMember(Order = 26)]
        public bool SettingsComplete { get; set; }
        /// <summary>
        /// This property has no DataMember attribute, so it is not written during serialization and
        /// a deserialized instance does not get its value from the stream.
        /// </summary>
        public eImportType ImportType { get; set; }

        /// <summary>
        /// Initialisiert eine neue Instanz der DatabaseProperties-Klasse.
        /// </summary>
        public DatabaseProperties()
        {
            DatabaseName = String.Empty;
            DatabaseSource = String.Empty;
            // Starting with an empty list rather than null means the copy constructor can pass
            // SubstitutionPairs to the List constructor, and Equals can call SequenceEqual on it.
            SubstitutionPairs = new List<SubstitutionPair>();
            ColumnInformation = new ColumnInfo();
            DatabaseIsActive = false;
            IgnoreCase = true;
            FirstLineContainsCaption = true;
            FieldDelimiter = ";";
            // The sub-field delimiter holds three characters: space, comma and hyphen.
            SubfieldDelimiter = " ,-";
            // These are the exclamation mark, double quote, apostrophe and period.
            IgnoreCharacters = "!\"'.";
            DatabaseHash = String.Empty;
            AutomaticUpdate = new AutomaticUpdate();
            RevisionNumber = 0;
            LoadDatabaseOnDemand = false;
            DatabaseStatus = eDatabaseConfigurationStatus.Created;
            // TimeSpan(1, 0, 0) is one hour, zero minutes and zero seconds.
            LoadOnDemandTimer = new TimeSpan(1, 0, 0);
            UseUploadedFile = false;
            DatabaseType = eDatabaseType.TextFile;
            GoInErrorStateWhenImportFails = false;
            NumberOfRecords = 0;
            // A null here makes Equals skip the relational settings check when this instance is
            // the left side.
            RelationalDatabaseSettings = null;
            LastImportDurationTime = new TimeSpan();
            LastImportTime = DateTime.MinValue;
            ServerType = eServerType.StandaloneServer;
            ClusterNodeStatus = eClusterNodeStatus.Locked;
            SettingsComplete = false;
            ImportType = eImportType.AutomaticImport;
        }

        /// <summary>
        /// Kopiert die Daten und erzeugt eine neue Instanz von DatabaseProperties
        /// </summary>
        /// <param name="source">Quell-DatabaseProperties</param>
        /// <param name="copyOnlySettingsNotStateMembers">True: Kopiert nur Einstellungen. False: Kopiert alle Werte.</param>
        public DatabaseProperties(DatabaseProperties source, bool copyOnlySettingsNotStateMembers)
            : this()
        {
            // With a null source the new instance keeps every default set by this().
            if (source == null) return;
            // String.Copy throws on null, so every string member of source must be non-null, which
            // the default constructor ensures until someone sets one to null.
            DatabaseName = String.Copy(source.DatabaseName);
            DatabaseSource = String.Copy(source.DatabaseSource);
            // The new list holds the same elements as the source, so adding or removing pairs
            // later does not affect the source list.
            SubstitutionPairs = new List<SubstitutionPair>(source.SubstitutionPairs);
            // ColumnInformation, AutomaticUpdate and RelationalDatabaseSettings go through their
            // own copy constructors, and a null stays null.
            ColumnInformation = (source.ColumnInformation != null) ? new ColumnInfo(source.ColumnInformation) : null;
            IgnoreCase = source.IgnoreCase;
            FirstLineContainsCaption = source.FirstLineContainsCaption;
            FieldDelimiter = String.Copy(source.FieldDelimiter);
            SubfieldDelimiter = String.Copy(source.SubfieldDelimiter);
            IgnoreCharacters = String.Copy(source.IgnoreCharacters);
            DatabaseHash = String.Copy(source.DatabaseHash);
            AutomaticUpdate = (source.AutomaticUpdate != null) ? new AutomaticUpdate(source.AutomaticUpdate) : null;
            LoadDatabaseOnDemand = source.LoadDatabaseOnDemand;
            LoadOnDemandTimer = new TimeSpan(source.LoadOnDemandTimer.Ticks);
            UseUploadedFile = source.UseUploadedFile;
            DatabaseType = source.DatabaseType;
            GoInErrorStateWhenImportFails = source.GoInErrorStateWhenImportFails;
            NumberOfRecords = source.NumberOfRecords;
            RelationalDatabaseSettings = (source.RelationalDatabaseSettings != null) ? new RelationalConnectionObject(source.RelationalDatabaseSettings) : null;
            ImportType = source.ImportType;
            // When only settings are copied, the state members keep their defaults from this():
            // status Created, inactive, revision 0, LastImportTime MinValue, an empty duration,
            // StandaloneServer, Locked and SettingsComplete false.
            if (copyOnlySettingsNotStateMembers == false) // Kopiere die Statuswerte auch, nur z.B. bei Statemachine
            {
                DatabaseStatus = source.DatabaseStatus;
                DatabaseIsActive = source.DatabaseIsActive;
                RevisionNumber = source.RevisionNumber;
                LastImportTime = source.LastImportTime;
                LastImportDurationTime = source.LastImportDurationTime;
                ClusterNodeStatus = source.ClusterNodeStatus;
                ServerType = source.ServerType;
                SettingsComplete = source.SettingsComplete;
            }

        }

        /// <summary>
        /// Prüft auf wesentliche Unterschiede der Einstellungen
        /// </summary>
        /// <param name="val">Prüfwerte</param>
        /// <param name="compareOnlySettingsNotStateMembers">True, wenn nur Einstellungen geprüft werden sollen</param>
        /// <returns>True, wenn keine wesentlichen Unterschiede bestehen</returns>
        public bool Equals(DatabaseProperties val, bool compareOnlySettingsNotStateMembers)
        {
            // val must not be null, because its members are read with no check. In each
            // nested-object clause, a null on this side counts as a match whatever val holds, and
            // a non-null value delegates to that type's Equals. SubstitutionPairs must match
            // element by element in the same order. NumberOfRecords is counted here as a setting.
            bool equalsSettings =
                    (this.FirstLineContainsCaption == val.FirstLineContainsCaption) &&
                    (this.GoInErrorStateWhenImportFails == val.GoInErrorStateWhenImportFails) &&
                    (this.IgnoreCase == val.IgnoreCase) &&
                    (this.LoadDatabaseOnDemand == val.LoadDatabaseOnDemand) &&
                    (this.UseUploadedFile == val.UseUploadedFile) &&
                    (this.AutomaticUpdate == null || this.AutomaticUpdate.Equals(val.AutomaticUpdate)) &&
                    (this.ColumnInformation == null || this.ColumnInformation.Equals(val.ColumnInformation)) &&
                    (this.DatabaseHash == val.DatabaseHash) &&
                    (this.DatabaseName == val.DatabaseName) &&
                    (this.DatabaseSource == val.DatabaseSource) &&
                    (this.DatabaseType == val.DatabaseType) &&
                    (this.FieldDelimiter == val.FieldDelimiter) &&
                    (this.IgnoreCharacters == val.IgnoreCharacters) &&
                    (this.LoadOnDemandTimer.Equals(val.LoadOnDemandTimer)) &&
                    (this.NumberOfRecords == val.NumberOfRecords) &&
                    (this.RelationalDatabaseSettings == null || this.RelationalDatabaseSettings.Equals(val.RelationalDatabaseSettings)) &&
                    (this.SubfieldDelimiter == val.SubfieldDelimiter) &&
                    (this.SubstitutionPairs == null || this.SubstitutionPairs.SequenceEqual(val.SubstitutionPairs));

            // Both groups are always computed, even when only equalsSettings is returned.
            bool equalsState =
                    (this.DatabaseIsActive == val.DatabaseIsActive) &&
                    (this.ClusterNodeStatus == val.ClusterNodeStatus) &&
                    (this.DatabaseStatus == val.DatabaseStatus) &&
                    (this.SettingsComplete == val.SettingsComplete) &&
                    (this.ServerType == val.ServerType) &&
                    (this.LastImportDurationTime == val.LastImportDurationTime) &&
                    (this.LastImportTime == val.LastImportTime) &&
                    (this.RevisionNumber == val.RevisionNumber);
            {
                // Example: two instances that differ only in RevisionNumber, 3 against 4, return
                // true when only settings are compared and false otherwise.
                if (compareOnlySettingsNotStateMembers)
                {
                    return equalsSettings;
                }
                else
                {
                    // When all members are compared, the result is true only if equalsSettings and
                    // equalsState are both true.
                    if (equalsSettings)
                    {
                        if (equalsState)
                        {
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else
                    {
                        return false;
                    }
                }
            }
        }
    }
    #endregion
}
