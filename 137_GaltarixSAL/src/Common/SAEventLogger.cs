/*
 * Writes messages to the Windows Event Log under one fixed source name, creating that source first
 * if it does not exist yet. LogError builds a single text from six error fields and writes it as
 * an Error entry. Every failure while logging is caught and dropped, so callers never get an
 * exception from these methods.
 */
using System;
using System.Diagnostics;

namespace Galtarix.SAL.Common
{
	/// <summary>
	/// SAEventLogger - Provides common methods for logging events to the Event Log.
	/// </summary>
	public class SAEventLogger
	{
		public static void WriteErrorToEventLog(string msg)
		{
			WriteToEventLog(msg, EventLogEntryType.Error);
		}

		public static void WriteToEventLog(
			string msg,
			EventLogEntryType type)
		{
			try
			{
				// The source is created only when it is absent, because creating a source that
				// already exists fails.
				if (!EventLog.SourceExists(StringDecryptor.Decrypt("ᒴᒸᒯᒪᓁᒖᒼᒪᒵ")))
				{
					EventLog.CreateEventSource(StringDecryptor.Decrypt("ᒴᒸᒯᒪᓁᒖᒼᒪᒵ"), StringDecryptor.Decrypt("ᒪᓙᓙᓕᓒᓌᓊᓝᓒᓘᓗ"));
				}
				using (EventLog oLog = new EventLog())
				{
					oLog.Source = StringDecryptor.Decrypt("ᒴᒸᒯᒪᓁᒖᒼᒪᒵ");
					oLog.WriteEntry(msg, type);
				}
			}
			catch { }
		}

		public static void LogError(
			int nErr,
			int nInnerErr,
			String strSourceFile,
			string strErrorMessage,
			string strDetails,
			string strCallStack)
		{
			// The six arguments fill the format string's items in the order given.
			string strMsg = String.Format(
				StringDecryptor.Decrypt("ᒮᓛᓛᓘᓛᒣᒉᓤᒙᓦᑳᒲᓗᓗᓎᓛᒮᓛᓛᒣᒉᓤᒚᓦᑳᒼᓘᓞᓛᓌᓎᒯᓒᓕᓎᒣᒉᓤᒛᓦᑳᒮᓛᓛᓘᓛᒶᓎᓜᓜᓊᓐᓎᒣᒉᓤᒜᓦᑳᒭᓎᓝᓊᓒᓕᓜᒣᒉᓤᒝᓦᑳᒼᓝᓊᓌᓔᒣᒉᓤᒞᓦᑳ"),
				nErr,
				nInnerErr,
				strSourceFile,
				strErrorMessage,
				strDetails,
				strCallStack
				);
			WriteErrorToEventLog(strMsg);
		}
	}
}
