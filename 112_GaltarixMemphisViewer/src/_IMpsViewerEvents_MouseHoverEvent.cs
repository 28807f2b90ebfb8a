namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the MouseHover event.</summary>
	public class _IMpsViewerEvents_MouseHoverEvent
	{
		/// <summary>
		/// Also has no position. bHandled is its only state, and it is writable.
		/// </summary>
		public bool bHandled;

		public _IMpsViewerEvents_MouseHoverEvent(bool bHandled)
		{
			this.bHandled = bHandled;
		}
	}

}
