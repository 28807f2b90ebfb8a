namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneMoved event.</summary>
	public class _IMpsViewerEvents_ZoneMovedEvent
	{
		public int zoneIndex;
		/// <summary>
		/// Because this is a class and not a struct, the caller can read bCancel back after
		/// handlers run.
		/// </summary>
		public bool bCancel;

		public _IMpsViewerEvents_ZoneMovedEvent(int zoneIndex, bool bCancel)
		{
			this.zoneIndex = zoneIndex;
			this.bCancel = bCancel;
		}
	}

}
