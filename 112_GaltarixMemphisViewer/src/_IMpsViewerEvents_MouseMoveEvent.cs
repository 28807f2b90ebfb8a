/*
 * Bundles zoneIndex, annIndex, x, y, a toolType value and a bHandled flag for a mouse-move
 * notification; the constructor copies every argument as given, with no range checks on any index
 * or coordinate.
 */
namespace Galtarix.Memphis.Viewer

{
    using System.Windows.Forms;

	/// <summary>Represents the parameters used with the MouseMove event.</summary>
	public class _IMpsViewerEvents_MouseMoveEvent
	{
		public int zoneIndex;
		public int annIndex;
		public int x;
		public int y;
		public MpsToolType toolType;
		public bool bHandled;

		public _IMpsViewerEvents_MouseMoveEvent(int zoneIndex, int annIndex, int x, int y, MpsToolType toolType, bool bHandled)
		{
			this.zoneIndex = zoneIndex;
			this.annIndex = annIndex;
			this.x = x;
			this.y = y;
			this.toolType = toolType;
			this.bHandled = bHandled;
		}
	}

}
