using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Linq;
using System.Xml;
using Galtarix.Capture.Backend.Batch;
using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// Represents the accessible portion of GALTARIX Capture Configuration XML
    /// </summary>
    public sealed class CaptureConfiguration : ICaptureConfiguration
    {
        /// <summary>
        /// A constant used to indicate a fallback for a XML module id result.
        /// It's like a rejection reason of "All", but for KDO.
        /// The default catch-all module. Any not indicated modules will try to
        /// use this module as a catch-all server configuration to
        /// look for items in a more general setting.
        /// </summary>
        public const string ANY_MODULE_ID = "*";

        internal const string CONFIGURATION_FILENAME = "ACConfig.xml";

        /// <summary>
        /// The module name in a rejection notes document whose notes apply to every module.
        /// </summary>
        internal const string REJECTION_NOTES_ANY_MODULE = "All";

        internal const string REJECTION_NOTES_FILENAME = "ACNotes.xml";

        /// <inheritdoc />
        [SuppressMessage("ReSharper", "ReadOnlyNonTrivialProperty")]
        public CaptureConfiguration(ICaptureInfo captureInfo)
        {
            // ReSharper disable once AssignNullToNotNullAttribute
            string xmlPath = Path.Combine(captureInfo.ConfigPath, CONFIGURATION_FILENAME);
            // The same parsed document feeds both the scalar settings and the hidden columns, so
            // the file is read only once for both.
            var xmlDocument = GetXmlDocument(xmlPath);

            var config = GetConfigurationMapping(xmlDocument);

            // The casts rely on GetConfigurationMapping always adding every key with this exact
            // boxed type; a missing key throws KeyNotFoundException and a mismatched type throws
            // InvalidCastException.
            ReliableFileSystem = (bool) config[nameof(ReliableFileSystem)];
            MaxRetrySeconds = (int) config[nameof(MaxRetrySeconds)];
            MillisecondsBetweenTries = (int) config[nameof(MillisecondsBetweenTries)];
            ActiveConfigurationSet = (string) config[nameof(ActiveConfigurationSet)];
            HelpPath = (string) config[nameof(HelpPath)];
            ShareCredentialsForServices = (bool) config[nameof(ShareCredentialsForServices)];
            UseRoamingAppDataFolder = (bool) config[nameof(UseRoamingAppDataFolder)];

            // Must follow the assignment of UseRoamingAppDataFolder, which it reads.
            UserAppDataFolder = UseRoamingAppDataFolder
                ? Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                : Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);

            ApplicationLogger.LogInformation(nameof(CaptureConfiguration), nameof(CaptureConfiguration),
                $"Reliable File System: {ReliableFileSystem} (Max. Retry Seconds: {MaxRetrySeconds}; Milliseconds between tries: {MillisecondsBetweenTries})",
                MethodStartEnd.UnknownStep);
            // An absent set is stored as an empty string, while an absent help path stays null,
            // hence the two different checks.
            if (!string.IsNullOrEmpty(ActiveConfigurationSet))
            {
                ApplicationLogger.LogInformation(nameof(CaptureConfiguration), nameof(CaptureConfiguration), "Active Configuration Set: " + ActiveConfigurationSet,
                    MethodStartEnd.UnknownStep);
            }
            if (HelpPath != null)
            {
                ApplicationLogger.LogInformation(nameof(CaptureConfiguration), nameof(CaptureConfiguration), "Help path: " + HelpPath,
                    MethodStartEnd.UnknownStep);
            }
            ApplicationLogger.LogInformation(nameof(CaptureConfiguration), nameof(CaptureConfiguration), $"Services use shared credentials: {ShareCredentialsForServices}",
                MethodStartEnd.UnknownStep);

            ColumnsHiddenInOpenBatch = GetHiddenColumnsByModule(xmlDocument);
            // A missing notes file yields an empty dictionary, while a missing ACConfig.xml makes
            // File.OpenRead throw and aborts construction.
            RejectionNotes = GetRejectionNotes(captureInfo);
        }

        /// <inheritdoc />
        public bool ReliableFileSystem { get; }

        /// <inheritdoc />
        public int MaxRetrySeconds { get; }

        /// <inheritdoc />
        public int MillisecondsBetweenTries { get; }

        /// <inheritdoc />
        public string ActiveConfigurationSet { get; }

        /// <inheritdoc />
        public string HelpPath { get; }

        /// <inheritdoc />
        public bool ShareCredentialsForServices { get; }

        internal bool UseRoamingAppDataFolder { get; }

        /// <inheritdoc />
        public string UserAppDataFolder { get; }

        /// <inheritdoc />
        public IDictionary<string, IEnumerable<ColumnNames>> ColumnsHiddenInOpenBatch { get; }

        /// <inheritdoc />
        public IDictionary<string, IEnumerable<string>> RejectionNotes { get; }

        /// <summary>
        /// Reads in the config file and converts it to a more usable structure.
        /// </summary>
        /// <param name="xmlFilePath">File path</param>
        /// <remarks>
        /// The object does NOT need to be disposed.
        /// </remarks>
        internal static XmlDocument GetXmlDocument(string xmlFilePath)
        {
            ApplicationLogger.LogDebug(nameof(CaptureConfiguration), nameof(GetXmlDocument), "Capture configuration file: " + xmlFilePath,
                MethodStartEnd.UnknownStep);

            // XmlDocument.Load reads the whole stream, so the file handle can be released before
            // the document is returned.
            using (var stream = File.OpenRead(xmlFilePath))
            {
                var document = new XmlDocument();
                document.Load(stream);
                return document;
            }
        }

        /// <summary>
        /// Converts a XML configuration document into a dictionary where the key is the XML configuration node and the value is a value that makes sense for C#
        /// </summary>
        /// <param name="configurationXml">A parsed XML configuration document</param>
        /// <exception cref="ArgumentNullException">configurationXml is null</exception>
        internal static IDictionary<string, object> GetConfigurationMapping(XmlDocument configurationXml)
        {
            if (configurationXml == null) { throw new ArgumentNullException(nameof(configurationXml)); }

            var results = new Dictionary<string, object>();

            // Only the element's presence matters; an empty ReliableFileSystem element still
            // counts as true.
            var reliableFileSystem = configurationXml.DocumentElement?.SelectSingleNode("/ACConfig/ReliableFileSystem");
            results.Add(nameof(ReliableFileSystem), reliableFileSystem != null);

            // The leading // searches the whole document, not just below reliableFileSystem; the
            // context node only gates whether the lookup runs. int.Parse throws FormatException on
            // a non-numeric attribute.
            var maxRetrySeconds = reliableFileSystem?.SelectSingleNode("//Retry[1]/@MaxRetrySeconds");
            // With no Retry attribute the defaults are 120 seconds and 500 ms, which allows about
            // 240 tries.
            results.Add(nameof(MaxRetrySeconds), maxRetrySeconds != null ? int.Parse(maxRetrySeconds.Value) : 120);

            var millisecondsBetweenTries = reliableFileSystem?.SelectSingleNode("//Retry[1]/@MilliSecondsBetweenTries");
            results.Add(nameof(MillisecondsBetweenTries), millisecondsBetweenTries != null ? int.Parse(millisecondsBetweenTries.Value) : 500);

            var transformation = configurationXml.DocumentElement?.SelectSingleNode("/ACConfig/Transformation");
            var activeConfigurationSet = transformation?.SelectSingleNode("//ConfigurationSet/@Name");
            // An absent set is stored as an empty string rather than null.
            results.Add(nameof(ActiveConfigurationSet), activeConfigurationSet != null ? activeConfigurationSet.Value : string.Empty);

            var helpPath = transformation?.SelectSingleNode("//Help/@Path");
            results.Add(nameof(HelpPath), helpPath?.Value);

            var shareCredentials = transformation?.SelectSingleNode("//Services/@ShareCredentials");
            // ShareCredentials defaults to true when the attribute is absent, but any present
            // value other than "1" means false.
            results.Add(nameof(ShareCredentialsForServices), shareCredentials == null || BoolConverter.Convert(shareCredentials.Value));

            var useRoaming = transformation?.SelectSingleNode("//AppData/@UseRoaming");
            // UseRoaming defaults to false; only the value "1" turns it on.
            results.Add(nameof(UseRoamingAppDataFolder), useRoaming != null && BoolConverter.Convert(useRoaming.Value));

            return results;
        }

        /// <summary>
        /// Get the set of rejection notes supported by an ACNotes.xml file as
        /// a dictionary by module name. Each key will be a Module Name.
        /// The resulting mapping will have each module be mapped to the possible rejection notes to be applied if needed in a scanning
        /// station for this module, including the notes listed for REJECTION_NOTES_ANY_MODULE ("All").
        /// </summary>
        /// <param name="captureInfo">An <c>ICaptureInfo</c> object, which has the config path, which is needed for reading in the ACNotes.xml file</param>
        /// <returns>A mapping of all of the module id dependent rejection notes in an ACNotes.xml, or an empty <see cref="IDictionary{TKey,TValue}"/> if the ACNotes.xml file doesn't exist</returns>
        public static IDictionary<string, IEnumerable<string>> GetRejectionNotes(ICaptureInfo captureInfo)
        {
            // ReSharper disable once AssignNullToNotNullAttribute
            var xmlPath = Path.Combine(captureInfo.ConfigPath, REJECTION_NOTES_FILENAME);

            // A missing notes file is not an error; callers get an empty dictionary.
            if (!File.Exists(xmlPath)) { return new Dictionary<string, IEnumerable<string>>(); }
            var xmlDocument = GetXmlDocument(xmlPath);

            return GetRejectionNotesByModule(xmlDocument);
        }

        /// <summary>
        /// Parses an XML configuration document and emits all hidden columns
        /// </summary>
        /// <param name="configurationXml">A parsed XML configuration document</param>
        /// <param name="moduleId">The module ID to filter node lookup by</param>
        public static IEnumerable<ColumnNames> GetHiddenColumns(XmlDocument configurationXml, string moduleId)
        {
            // Deferred query; it is re-run on every Any and First below. Matching uses each
            // ColumnName's ToString, compared case-sensitively and ordinally.
            var defaultColumnNames = Columns.DefaultColumns.Select(column => column.ColumnName);

            // moduleId is placed inside a double-quoted XPath literal, so an id containing a
            // double quote yields an invalid expression.
            var xmlNodeListEnumerable = configurationXml.SelectNodes($"/ACConfig/Transformation/Modules/Module[@ModuleId=\"{moduleId}\"]/OpenBatchWindow/HiddenColumns/HiddenColumn[@Name]");
            foreach (XmlNode xmlNode in xmlNodeListEnumerable)
            {
                var xmlColumnName = xmlNode.Attributes["Name"].Value;
                // Names not among the default columns are skipped silently rather than reported.
                if (defaultColumnNames.Any(columnName => columnName.ToString().Equals(xmlColumnName)))
                {
                    yield return defaultColumnNames.First(ct => ct.ToString().Equals(xmlColumnName));
                }
            }
        }

        /// <summary>
        /// Parses an XML document and emits all available module Ids
        /// </summary>
        /// <param name="configurationXml">A parsed XML document</param>
        public static IEnumerable<string> GetConfiguredModules(XmlDocument configurationXml)
        {
            // Only Module elements that carry a ModuleId attribute are returned, so the indexer
            // below cannot return null.
            var modulesEnumerable = configurationXml.SelectNodes($"/ACConfig/Transformation/Modules/Module[@ModuleId]");
            foreach (XmlNode xmlNode in modulesEnumerable)
            {
                yield return xmlNode.Attributes["ModuleId"].Value;
            }
        }

        /// <summary>
        /// Galtarix shows all columns on OpenBatch by default
        /// </summary>
        /// <param name="xmlDocument">Configuration XML Document</param>
        public static IDictionary<string, IEnumerable<ColumnNames>> GetHiddenColumnsByModule(XmlDocument xmlDocument)
        {
            // Looking up an unknown module falls back to the "*" entry, which starts out empty so
            // everything is shown.
            var results = new DefaultableDictionary<string, IEnumerable<ColumnNames>>(ANY_MODULE_ID, new ColumnNames[0]);
            var modulesList = GetConfiguredModules(xmlDocument);

            // ToList fixes the shared list once, so every module's Union reuses it instead of
            // re-querying the XML.
            var anyModules = GetHiddenColumns(xmlDocument, ANY_MODULE_ID).ToList();
            // The indexer is used because the constructor already added the "*" key; Add would
            // throw.
            results[ANY_MODULE_ID] = anyModules;

            // Except also removes duplicate ids; a repeated ModuleId would otherwise make Add
            // throw ArgumentException.
            var nonDefaultModules = modulesList.Except(new[] { ANY_MODULE_ID });

            foreach (string node in nonDefaultModules)
            {
                var moduleSpecificModules = GetHiddenColumns(xmlDocument, node);
                // The value stays lazy and re-evaluates its XPath on each enumeration.
                // Module-specific columns come first, followed by any "*" columns not already
                // present.
                results.Add(node, moduleSpecificModules.Union(anyModules).Distinct());
            }

            return results;
        }

        /// <summary>
        /// Parses a rejection notes document and emits all available module Ids
        /// </summary>
        /// <param name="xmlDocument">A parsed XML document</param>
        internal static IEnumerable<string> GetModulesForRejectionNotes(XmlDocument xmlDocument)
        {
            var moduleEnumerable = xmlDocument.SelectNodes($"/AscentCaptureNotes/Modules/Module[@Name]");

            foreach (XmlNode xmlNode in moduleEnumerable)
            {
                yield return xmlNode.Attributes["Name"].Value;
            }
        }

        /// <summary>
        /// Parses a rejection notes document and emits all rejection notes
        /// listed for one module name
        /// </summary>
        /// <param name="configurationXml">A parsed XML document</param>
        /// <param name="moduleId">The module ID to filter node lookup by</param>
        internal static IEnumerable<string> GetRejectionNotes(XmlDocument configurationXml, string moduleId)
        {
            // moduleId is placed inside a double-quoted XPath literal, so a name containing a
            // double quote yields an invalid expression.
            var rejectionNotes = configurationXml.SelectNodes($"/AscentCaptureNotes/Modules/Module[@Name=\"{moduleId}\"]/Notes/Note[@Name]");

            foreach (XmlNode xmlNode in rejectionNotes)
            {
                yield return xmlNode.Attributes["Name"].Value;
            }
        }

        /// <summary>
        /// Parses a rejection notes document and emits all rejection notes
        /// by module name, each combined with the notes of REJECTION_NOTES_ANY_MODULE ("All")
        /// </summary>
        /// <param name="xmlDocument">A parsed XML document</param>
        public static IDictionary<string, IEnumerable<string>> GetRejectionNotesByModule(XmlDocument xmlDocument)
        {
            var modulesList = GetModulesForRejectionNotes(xmlDocument);

            // ToList fixes the "All" notes once for reuse in every module's Union.
            var anyNotes = GetRejectionNotes(xmlDocument, REJECTION_NOTES_ANY_MODULE).ToList();

            // A plain Dictionary, so a module absent from the file has no entry at all, and "All"
            // itself is not a key.
            IDictionary<string, IEnumerable<string>> results = new Dictionary<string, IEnumerable<string>>();

            // Except removes duplicate module names, which would otherwise make Add throw.
            var nonDefaultModules = modulesList.Except(new[] { REJECTION_NOTES_ANY_MODULE });

            foreach (string node in nonDefaultModules)
            {
                var moduleSpecificNotes = GetRejectionNotes(xmlDocument, node);
                // The "All" notes come first, followed by any module-specific ones not already
                // present. The value is lazy and re-queries the document each time it is
                // enumerated.
                results.Add(node, anyNotes.Union(moduleSpecificNotes).Distinct());
            }

            return results;
        }
    }
}
