/*
 * Receives the COM callbacks for the dictionary events and forwards each one to the single
 * delegate the provider stored on this helper. A method whose delegate is unset does nothing.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _ICscDictionaryEvents_SinkHelper : _ICscDictionaryEvents
	{
		public int m_dwCookie;

		public _ICscDictionaryEvents_OnCopyImportFileEventHandler m_OnCopyImportFileDelegate;

		public _ICscDictionaryEvents_OnImportDictionaryEventHandler m_OnImportDictionaryDelegate;

		public void OnCopyImportFile(string strFullPath)
		{
			if (m_OnCopyImportFileDelegate != null)
			{
				m_OnCopyImportFileDelegate(strFullPath);
				return;
			}
		}

		/// <summary>
		/// Cancel is passed by reference, so a value the handler sets is handed back to the caller
		/// of the callback.
		/// </summary>
		public void OnImportDictionary(int state, ref bool Cancel)
		{
			if (m_OnImportDictionaryDelegate != null)
			{
				m_OnImportDictionaryDelegate(state, ref Cancel);
				return;
			}
		}

		internal _ICscDictionaryEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_OnCopyImportFileDelegate = null;
			this.m_OnImportDictionaryDelegate = null;
		}
	}
}
