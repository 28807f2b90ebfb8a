/*
 * Runs the loading of a fuzzy database on a worker thread. The constructor stores the two file
 * names, the log and the target database, and LoadDatabaseFunction loads the database and then
 * sets its total record count.
 */
using System;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Server
{
	/// <summary>
	/// Class encapsulates the database initialization process when called on a worker thread.
	/// </summary>
	internal class LoadDatabaseThread
	{
		internal LoadDatabaseThread(String Crp2Filename, String TextFilename, ServerLogging Log, Database oDatabase)
		{
			m_Crp2Filename = Crp2Filename;
			m_TextFilename = TextFilename;
			m_Database = oDatabase;
			m_Log = Log;
		}

		internal void LoadDatabaseFunction()
		{
			// If loading throws, the record count is not set and only the message is logged;
			// nothing is rethrown to the thread.
			try
			{
				m_Database.LoadFuzzyDatabase(m_Crp2Filename, m_TextFilename);
				m_Database.SetTotalRecordNumber();
			}
			catch (Exception exception)
			{
				ServerLogging.LogError(exception.Message, m_Log);
			}
		}

		private String m_Crp2Filename;
		private String m_TextFilename;
		private ServerLogging m_Log;
		private Database m_Database;
	}
}
