/*
 * Holds button, x, y, vbShiftPressed and bHandled as public fields; the constructor copies each
 * argument as given, and a handler may overwrite any of them afterwards.
 */
namespace Galtarix.Memphis.Viewer

{
    using System.Windows.Forms;

	/// <summary>Represents the parameters used with the MouseDown event.</summary>
	public class _IMpsViewerEvents_MouseDownEvent
	{
		public short button;
		public int x;
		public int y;
		public bool vbShiftPressed;
		public bool bHandled;

		public _IMpsViewerEvents_MouseDownEvent(short button, int x, int y, bool vbShiftPressed, bool bHandled)
		{
			this.button = button;
			this.x = x;
			this.y = y;
			this.vbShiftPressed = vbShiftPressed;
			this.bHandled = bHandled;
		}
	}

}
