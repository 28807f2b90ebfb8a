namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the OffsetChanged event.</summary>
	public class _IMpsViewerEvents_OffsetChangedEvent
	{
		public int offsetX;
		public int offsetY;

		public _IMpsViewerEvents_OffsetChangedEvent(int offsetX, int offsetY)
		{
			this.offsetX = offsetX;
			this.offsetY = offsetY;
		}
	}

}
