using System;
using System.Diagnostics;

namespace Galtarix.Transformation.Shared
{
	/// <summary>
	/// The web help of a module: the page &lt;help root&gt;/&lt;module shortcut name&gt;/Help.html, opened in the browser at a
	/// topic ("?cs=topic" for a topic above 0). The help root is the path that the provider gives, else the hosted root.
	/// </summary>
	public class Help
	{
		private const string WebHelpFile = "Help.html";
		private readonly string _moduleShortcutName;
		private readonly string _defaultRootHostedHelp;
		private readonly Func<string> _getHelpPath;

		public Help(string moduleShortcutName, string defaultRootHostedHelp, Func<string> getHelpPath)
		{
			_moduleShortcutName = moduleShortcutName;
			_defaultRootHostedHelp = defaultRootHostedHelp;
			_getHelpPath = getHelpPath;
		}

		public void Show(int topicId)
		{
			string root = _getHelpPath?.Invoke();
			if (string.IsNullOrEmpty(root))
			{
				root = _defaultRootHostedHelp;
			}

			string url = root.TrimEnd('/', '\\') + "/" + _moduleShortcutName + "/" + WebHelpFile;
			if (topicId > 0)
			{
				url += "?cs=" + topicId;
			}

			Process.Start(url);
		}
	}
}
