/*
 * Writes indented trace lines to a file whose name and on/off switch come from the Windows
 * profile. Each instance writes an enter line for the method that created it when constructed, and
 * an exit line, with an optional return value, when disposed. A depth counter shared by every
 * instance and thread is raised and lowered by these two steps and sets the indentation. Writers
 * are serialized by a named system mutex. The file is opened again for every line, with retries.
 */
using System;
using System.Text;
using System.IO;
using System.Runtime.InteropServices;
using System.Diagnostics;
using System.Threading;

namespace Galtarix.SAL.Common
{
	public class SAKdbLog : IDisposable
	{
		protected internal const int cm_nTabWidth = 2;

		static public bool Enabled
		{
			get
			{
				return sm_bEnable;
			}
			set
			{
				sm_bEnable = value;
			}
		}

		static public string FileName
		{
			get
			{
				return sm_strFileName;
			}
			set
			{
				sm_strFileName = value;
			}
		}

		/// <summary>
		/// Init runs first so that the switch and file name are read before anything is traced.
		/// </summary>
		public SAKdbLog()
		{
			Init();
			try
			{
				// StackTrace(1) skips this constructor's own frame, so its first line names the
				// caller; Substring(3) then drops the leading "at " text.
				String strStack = new StackTrace(1).ToString().Trim();
				String[] saStackName = strStack.Split(new char[] { '\n' });
				if (saStackName.Length > 0)
				{
					// Remove "at "
					m_strFunctionName = saStackName[0].Trim().Substring(3);
				}
			}
			catch (Exception e)
			{
				Log(e);
			}

			// When the stack text gives no name, a StackFrame for the same caller is used instead.
			if (m_strFunctionName == null || m_strFunctionName.Length == 0)
			{
				m_strFunctionName = new StackFrame(1, true).ToString();
			}

			if (sm_bEnable)
			{
				TraceLine(StringDecryptor.Decrypt("ᒖᒖᒧᒉ") + m_strFunctionName);
				Interlocked.Increment(ref sm_nFunctionDepth);
			}
		}

		/// <summary>
		/// The counter is lowered before tracing, so the exit line lines up with the enter line:
		/// enter is traced at depth d and raises the count to d+1, and exit lowers it back to d
		/// before tracing.
		/// </summary>
		public void Dispose()
		{
			if (sm_bEnable)
			{
				Interlocked.Decrement(ref sm_nFunctionDepth);
				TraceLine(
					StringDecryptor.Decrypt("ᒥᒖᒖᒉ")
					+ m_strFunctionName
					+ (m_bSetReturn ? StringDecryptor.Decrypt("ᒉᓛᓎᓝᓞᓛᓗᒣᒉ") + (m_oReturn == null ? StringDecryptor.Decrypt("ᓗᓞᓕᓕ") : m_oReturn.ToString()) : "")
					);
				m_bDisposed = true;
			}
		}

		public Object Return
		{
			set
			{
				// The value set here appears in the exit line; a null value is shown as a fixed
				// marker text.
				m_oReturn = value;
				m_bSetReturn = true;
			}
		}

		public void Log(Exception oException)
		{
			if (sm_bEnable)
			{
				Log(StringDecryptor.Decrypt("ᒮᓁᒬᒮᒹᒽᒲᒸᒷᒊᒉ") + oException.GetType().FullName);
				Log(oException.Message);
				Log(oException.StackTrace);
			}
		}

		public void Log(string strMsg)
		{
			if (sm_bEnable)
			{
				// A Log call after Dispose first writes a new enter line and raises the depth
				// again, so the message is indented as if inside the method; the stored return
				// value is cleared.
				if (m_bDisposed)
				{
					TraceLine(StringDecryptor.Decrypt("ᒖᒖᒧᒉ") + m_strFunctionName);
					Interlocked.Increment(ref sm_nFunctionDepth);
					m_bDisposed = false;
					m_oReturn = null;
				}
				TraceLine(strMsg);
			}
		}

		public void LogVariable(string strName, Object oVariable)
		{
			if (sm_bEnable)
			{
				Log(new StringBuilder().AppendFormat(StringDecryptor.Decrypt("ᓤᒙᓦᒉᒦᒉᓤᒚᓦ"), strName, oVariable == null ? StringDecryptor.Decrypt("ᒷᒾᒵᒵ") : oVariable.ToString()).ToString());
			}
		}
		
		public void Assert(bool bCondition, string strMessage)
		{
			if (sm_bEnable)
			{
				Log(new StringBuilder().AppendFormat(StringDecryptor.Decrypt("ᓤᒙᓦᒉᓤᒚᓦ"), strMessage, bCondition ? StringDecryptor.Decrypt("ᒹᓊᓜᓜᓎᓍ") : StringDecryptor.Decrypt("ᒯᒪᒲᒵᒮᒭ")).ToString());
			}
		}

		/// <summary>
		/// The indent is two per depth level, capped at 20: depth 4 gives 8, and depth 12 gives 20.
		/// The line holds the date, the time, the current thread's hash code, padding of that
		/// width, and then the message.
		/// </summary>
		protected internal void TraceLine(string strMsg)
		{
			int nIndent = 2 * sm_nFunctionDepth;
			if (nIndent > 20)
			{
				nIndent = 20;
			}
			StringBuilder oMsgFixed = new StringBuilder();
			oMsgFixed.Append(DateTime.Now.ToShortDateString());
			oMsgFixed.Append(StringDecryptor.Decrypt("ᒉ"));
			oMsgFixed.Append(DateTime.Now.ToLongTimeString());
			oMsgFixed.Append(StringDecryptor.Decrypt("ᒣᒉᒑ"));
			oMsgFixed.Append(Thread.CurrentThread.GetHashCode());
			oMsgFixed.Append(StringDecryptor.Decrypt("ᒒ"));
			oMsgFixed.AppendFormat(StringDecryptor.Decrypt("ᓤᒙᒕ") + nIndent.ToString() + StringDecryptor.Decrypt("ᓦ"), StringDecryptor.Decrypt("ᒉ"));
			oMsgFixed.Append(strMsg);
			Mutex oMutex = null;
			bool bWriterPresent = false;
			int nWaits = 0;
			try
			{
				// The first pass tries to create and own the named mutex. If another holder
				// already has it, each pass waits up to 500 ms, and after five waits the loop
				// stops.
				while (!bWriterPresent)
				{
					if (oMutex == null)
					{
						oMutex = new Mutex(true, StringDecryptor.Decrypt("ᒴᒭᒫᒵᓘᓐᒶᓞᓝᓎᓡᒸᓋᓓᓎᓌᓝ"), out bWriterPresent);
					}
					if (!bWriterPresent)
					{
						bWriterPresent = oMutex.WaitOne(new TimeSpan(0, 0, 0, 0, 500), false);
					}
					if (bWriterPresent)
					{
						break;
					}
					if (nWaits++ > 3)
					{
						break;
					}
				}
				// The line is written even when the mutex was never obtained.
				WriteLine(oMsgFixed.ToString());
			}
			catch (Exception)
			{
			}
			finally
			{
				try
				{
					// Releasing a mutex this thread does not own throws; that exception is
					// ignored.
					oMutex.ReleaseMutex();
				}
				catch (Exception)
				{
				}
				if (oMutex != null)
				{
					oMutex.Close();
				}
			}

		}

		/// <summary>
		/// The file is opened in append mode and shared for reading. Each IOException causes a 50
		/// ms sleep, so there are up to seven attempts before the line is dropped. Any other error
		/// is printed to the console.
		/// </summary>
		private void WriteLine(String strLine)
		{
			FileStream oLogFile = null;
			TextWriter oLogFileStream = null;

			try
			{
				int nAttempts = 0;
				while (oLogFile == null)
				{
					try
					{
						oLogFile = new FileStream(sm_strFileName, FileMode.Append, FileAccess.Write, FileShare.Read);
					}
					catch (IOException)
					{
						if (nAttempts++ <= 5)
						{
							Thread.Sleep(new TimeSpan(0, 0, 0, 0, 50));
						}
						else
						{
							return;
						}
					}
				}

				//use a StreamWriter to write on the file
				oLogFileStream = new StreamWriter(oLogFile);
				oLogFileStream.WriteLine(strLine);
			}
			catch (Exception e)
			{
				System.Console.WriteLine(StringDecryptor.Decrypt("ᒮᓡᓌᓎᓙᓝᓒᓘᓗᒉᓠᓛᓒᓝᓒᓗᓐᒉᓝᓘᒉᒴᒭᒫᒣᒉᓤᒙᓦ"), e.Message);
				System.Console.WriteLine(e.GetType().FullName);
				System.Console.WriteLine(e.StackTrace);
			}
			finally
			{
				// The writer is flushed and closed before the stream, so the line reaches the
				// file.
				if (oLogFileStream != null)
				{
					oLogFileStream.Flush();
					oLogFileStream.Close();
				}
				if(oLogFile != null)	oLogFile.Close();
			}
		}

		protected internal static int sm_nFunctionDepth = 0;

		protected internal static bool sm_bEnable;

		protected internal static String sm_strFileName;

		protected internal static DateTime sm_dtWinIniUpdate;

		/// <summary>
		/// The stored timestamp is compared with the profile file's last write time. When they
		/// differ, the on/off switch is read again (compared ignoring case) along with the file
		/// name. Errors leave the previous values in place.
		/// </summary>
		protected internal void Init()
		{
			try
			{
				String strFileName = System.Environment.SystemDirectory + StringDecryptor.Decrypt("ᓅᒗᒗᓅᓠᓒᓗᒗᓒᓗᓒ");
				if (sm_dtWinIniUpdate == System.IO.File.GetLastWriteTime(strFileName))
				{
					// we already got the params..
					return;
				}
				sm_bEnable = 0 == String.Compare(GetININParam(StringDecryptor.Decrypt("ᒯᒲᒵᒮ")), StringDecryptor.Decrypt("ᒸᒷ"), StringComparison.OrdinalIgnoreCase);
				sm_strFileName = GetININParam(StringDecryptor.Decrypt("ᒯᒲᒵᒮᒷᒪᒶᒮ"));
			}
			catch
			{
			}
		}

		protected internal String m_strFunctionName;

		protected internal bool m_bDisposed;

		protected internal bool m_bSetReturn;

		protected internal Object m_oReturn;

		/// <summary>
		/// The buffer's length comes from a padded format. GetProfileString copies the value into
		/// it and returns how many characters it copied, and that count cuts the result; a missing
		/// key gives the default.
		/// </summary>
		private static string GetININParam(string strParam)
		{
			String strReturnBuffer = new StringBuilder().AppendFormat(StringDecryptor.Decrypt("ᓤᒙᒕᒞᒚᒛᓦ"), StringDecryptor.Decrypt("ᒉ")).ToString();
			Int32 nSize = strReturnBuffer.Length;
			Int32 nOk = GetININParamImpl(StringDecryptor.Decrypt("ᒴᒭᒫ"), strParam, " ", strReturnBuffer, nSize);

			//return value minus white space
			return strReturnBuffer.Substring(0, nOk);
		}

		[DllImport("Kernel32.dll", EntryPoint = "GetProfileString", CharSet = CharSet.Auto)]
		private static extern int GetININParamImpl(
			String lpApplicationName, String lpKeyName, String lpDefault, String lpReturnedString, int nSize);
	}
}
