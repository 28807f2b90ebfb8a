/*
 * Holds button, x, y, vbShiftPressed and bHandled as public fields; the constructor copies each
 * argument unchanged, and a handler's writes persist on the shared instance.
 */
namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the MouseDoubleClick event.</summary>
	public class _IMpsViewerEvents_MouseDoubleClickEvent
	{
		public short button;
		public int x;
		public int y;
		public bool vbShiftPressed;
		public bool bHandled;

		public _IMpsViewerEvents_MouseDoubleClickEvent(short button, int x, int y, bool vbShiftPressed, bool bHandled)
		{
			this.button = button;
			this.x = x;
			this.y = y;
			this.vbShiftPressed = vbShiftPressed;
			this.bHandled = bHandled;
		}
	}

}
