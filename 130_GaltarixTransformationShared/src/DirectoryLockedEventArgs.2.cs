using System;

namespace Galtarix.Transformation.Shared
{
	/// <summary>
	/// DirectoryLocked event object.
	/// </summary>
	public class DirectoryLockedEventArgs : System.EventArgs
	{

		/// <summary>
		/// Path is the folder found locked, as passed to the lock request.
		/// </summary>
		public DirectoryLockedEventArgs(string sPath)
		{
			Path = sPath;
		}

		/// <summary>
		/// Gets the path of the locked directory.
		/// </summary>
		public string Path { get; private set; }
	}
}
