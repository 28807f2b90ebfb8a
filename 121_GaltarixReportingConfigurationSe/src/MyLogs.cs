using System;
using System.IO;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The trace of the database checks, written beside the program's settings
	/// (Reporting.Server.Configuration.log) while WriteLog is on.
	/// </summary>
	static class MyLogs
	{
		public static bool WriteLog = false;

		private static readonly object _lock = new object();
		private static readonly string _logFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Galtarix", "Reporting", "Configuration", "Reporting.Server.Configuration.log");

		public static void WriteMessage(string Message)
		{
			if (!WriteLog)
				return;
			try
			{
				lock (_lock)
				{
					Directory.CreateDirectory(Path.GetDirectoryName(_logFile));
					File.AppendAllText(_logFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + Message + Environment.NewLine);
				}
			}
			catch (Exception)
			{
				// The trace is an aid only; the check it describes goes on without it.
			}
		}
	}
}
