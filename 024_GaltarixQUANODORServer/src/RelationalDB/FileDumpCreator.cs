/*
 * Writes a text dump line by line to a UTF-8 file, creating the target's directory first;
 * CreateWriter must run before WriteLine, and CloseWriter or Dispose then releases the file.
 */
using System;
using System.IO;
using System.Text;
using Galtarix.QUANODOR.Global;


namespace Galtarix.QUANODOR.Server.RelationalDB
{
    internal class FileDumpCreator : IDisposable
    {
        private StreamWriter m_Writer;

        internal void CreateWriter(string targetPath)
        {
            if (!Directory.Exists(Path.GetDirectoryName(targetPath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(targetPath));
            }
            // Passing false overwrites any existing file at targetPath instead of appending to it.
            m_Writer = new StreamWriter(targetPath, false, Encoding.UTF8);
        }

        internal void WriteLine(string line)
        {
            // Throws NullReferenceException if CreateWriter was never called.
            m_Writer.WriteLine(line);
        }

        internal void CloseWriter()
        {
            if (m_Writer != null)
            {
                m_Writer.Close();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            if (m_Writer != null)
            {
                m_Writer.Close();
                m_Writer.Dispose();
            }
        }
        #endregion
    }
}
