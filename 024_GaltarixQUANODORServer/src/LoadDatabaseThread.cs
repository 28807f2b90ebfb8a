/*
 * Captures two file names, a log and a database at construction so a parameterless method can
 * later load the fuzzy database and set its record total.
 */
using System;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server
{
	internal class LoadDatabaseThread
	{
		private string m_Crp2Filename;
		private string m_TextFilename;
		private ServerLogging m_Log;
		private Database m_Database;

		internal LoadDatabaseThread(string Crp2Filename, string TextFilename, ServerLogging Log, Database oDatabase)
		{
			m_Crp2Filename = Crp2Filename;
			m_TextFilename = TextFilename;
			m_Database = oDatabase;
			m_Log = Log;
		}

		internal void LoadDatabaseFunction()
		{
			try
			{
				m_Database.LoadFuzzyDatabase(m_Crp2Filename, m_TextFilename);
				// Skipped when loading throws.
				m_Database.SetTotalRecordNumber();
			}
			catch (Exception e)
			{
				// Only the message is logged and nothing is rethrown, so callers never see a
				// failure.
				ServerLogging.LogError(e.Message, m_Log);
			}
		}
	}
}
