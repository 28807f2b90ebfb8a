namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the MouseUp event.</summary>
	public class _IMpsViewerEvents_MouseUpEvent
	{
		/// <summary>
		/// Has no vbShiftPressed, unlike MouseDown and MouseDoubleClick. It holds only button,
		/// position and bHandled.
		/// </summary>
		public short button;
		public int x;
		public int y;
		public bool bHandled;

		public _IMpsViewerEvents_MouseUpEvent(short button, int x, int y, bool bHandled)
		{
			this.button = button;
			this.x = x;
			this.y = y;
			this.bHandled = bHandled;
		}
	}

}
