/*
 * Stores two preferences, a default skin name and a string of recently opened configuration paths,
 * as child elements of a Settings root in one XML file under the common application data folder.
 * Each setter creates the folder and an empty Settings file if they are missing, loads the whole
 * file, replaces or appends its one element, and saves the file again. Each getter reads the file
 * fresh and returns a fallback when the file or the element is missing. All four methods share one
 * static FileInfo and refresh it before use.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;
using System.Linq;


namespace Galtarix.Reporting.Configuration.Server
{
	class Settings
	{
		const string DEFAULT_PATH = "\\Galtarix\\Reporting\\Configuration\\";
		const string CONFIGURATION_XML = "Reporting.Server.Configuration.xml";
		/// <summary>
		/// FileInfo caches Exists and directory state, so each method calls Refresh before it
		/// checks them.
		/// </summary>
		static FileInfo historyXml = new FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\Galtarix\Reporting\Configuration\Reporting.Server.Configuration.xml");

		public static bool SetDefaultSkin(string skin)
		{
			bool saveWorked = false;
			XElement xeConfig = null;

			historyXml.Refresh();
			if (!(historyXml.Directory.Exists))
			{
				CreateFolderFromPath(historyXml.DirectoryName);
			}
			if (!(historyXml.Exists))
			{
				// A new file is a bare Settings element, which is why the IsEmpty branch below
				// exists: it has no children to search, so the entry is added directly.
				XElement xeEmpty = new XElement("Settings");
				xeEmpty.Save(historyXml.FullName);
			}

			xeConfig = XElement.Load(historyXml.FullName);
			if (!(xeConfig.IsEmpty))
			{
				IEnumerable<XElement> result = null;
				result = from n in xeConfig.Elements()
						 where n.Name == "DefaultSkin"
						 select n;
				// Only the first DefaultSkin child is updated; any later duplicates are left as
				// they are.
				if (result.Any())
				{
					XElement xeTarget = result.First();
					xeTarget.Value = skin;
				}
				else
				{
					XElement xeNewEntry = new XElement("DefaultSkin");
					xeNewEntry.Value = skin;
					xeConfig.Add(xeNewEntry);
				}
			}

			else
			{
				XElement xeNewEntry = new XElement("DefaultSkin");
				xeNewEntry.Value = skin;
				xeConfig.Add(xeNewEntry);
			}

			xeConfig.Save(historyXml.FullName);
			// Returns true once Save completes; IO or XML parse failures throw instead of
			// returning false.
			saveWorked = true;
			return saveWorked;
		}

		public static string GetDefaultSkin()
		{
			// Used when the file or the element is absent; an element that exists but is empty
			// returns an empty string instead.
			string defaultSkin = "Blue";
			XElement xeConfig = null;

			historyXml.Refresh();
			if (historyXml.Exists)
			{
				xeConfig = XElement.Load(historyXml.FullName);
				IEnumerable<XElement> result = null;

				result = from n in xeConfig.Elements()
						 where n.Name == "DefaultSkin"
						 select n;
				if (result.Any())
				{
					XElement xeTarget = result.First();
					defaultSkin = xeTarget.Value;
				}
			}
			return defaultSkin;
		}

		public static bool SetRecentlyOpenedConfigurations(string paths)
		{
			bool saveWorked = false;
			XElement xeConfig = null;

			historyXml.Refresh();
			if (!(historyXml.Directory.Exists))
			{
				CreateFolderFromPath(historyXml.DirectoryName);
			}
			if (!(historyXml.Exists))
			{
				XElement xeEmpty = new XElement("Settings");
				xeEmpty.Save(historyXml.FullName);
			}

			xeConfig = XElement.Load(historyXml.FullName);
			if (!(xeConfig.IsEmpty))
			{
				IEnumerable<XElement> result = null;
				result = from n in xeConfig.Elements()
						 where n.Name == "RecentlyOpenedConfigurations"
						 select n;
				if (result.Any())
				{
					XElement xeTarget = result.First();
					xeTarget.Value = paths;
				}
				else
				{
					XElement xeNewEntry = new XElement("RecentlyOpenedConfigurations");
					xeNewEntry.Value = paths;
					xeConfig.Add(xeNewEntry);
				}
			}

			else
			{
				XElement xeNewEntry = new XElement("RecentlyOpenedConfigurations");
				xeNewEntry.Value = paths;
				xeConfig.Add(xeNewEntry);
			}

			xeConfig.Save(historyXml.FullName);
			saveWorked = true;
			return saveWorked;
		}

		public static string GetRecentlyOpenedConfigurations()
		{
			// Empty string when nothing is stored; the stored text is returned whole and is not
			// split into paths here.
			string recentlyOpenedConfigurations = "";
			XElement xeConfig = null;

			historyXml.Refresh();
			if (historyXml.Exists)
			{
				xeConfig = XElement.Load(historyXml.FullName);
				IEnumerable<XElement> result = null;

				result = from n in xeConfig.Elements()
						 where n.Name == "RecentlyOpenedConfigurations"
						 select n;
				if (result.Any())
				{
					XElement xeTarget = result.First();
					recentlyOpenedConfigurations = xeTarget.Value;
				}
			}
			return recentlyOpenedConfigurations;
		}

		internal static void CreateFolderFromPath(string Path)
		{
			// Creates any missing parent folders too and does nothing if the folder exists.
			Directory.CreateDirectory(Path);
		}
	}
}
