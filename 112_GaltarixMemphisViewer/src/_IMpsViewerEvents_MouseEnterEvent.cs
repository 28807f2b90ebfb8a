namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the MouseEnter event.</summary>
	public class _IMpsViewerEvents_MouseEnterEvent
	{
		/// <summary>
		/// The only enter, leave or hover event with coordinates. x and y are stored without
		/// checks.
		/// </summary>
		public int x;
		public int y;
		public bool bHandled;

		public _IMpsViewerEvents_MouseEnterEvent(int x, int y, bool bHandled)
		{
			this.x = x;
			this.y = y;
			this.bHandled = bHandled;
		}
	}

}
