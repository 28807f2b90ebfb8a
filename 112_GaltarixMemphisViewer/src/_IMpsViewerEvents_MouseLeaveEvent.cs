namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the MouseLeave event.</summary>
	public class _IMpsViewerEvents_MouseLeaveEvent
	{
		/// <summary>
		/// Carries no position, only bHandled, unlike MouseEnter, which also has x and y.
		/// </summary>
		public bool bHandled;

		public _IMpsViewerEvents_MouseLeaveEvent(bool bHandled)
		{
			this.bHandled = bHandled;
		}
	}

}
