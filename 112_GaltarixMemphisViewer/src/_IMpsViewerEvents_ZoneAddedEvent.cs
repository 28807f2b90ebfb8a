namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneAdded event.</summary>
	public class _IMpsViewerEvents_ZoneAddedEvent
	{
		/// <summary>
		/// Fields are public and mutable, so a handler's write to bCancel stays on this shared
		/// instance.
		/// </summary>
		public int zoneIndex;
		public bool bCancel;

		public _IMpsViewerEvents_ZoneAddedEvent(int zoneIndex, bool bCancel)
		{
			this.zoneIndex = zoneIndex;
			this.bCancel = bCancel;
		}
	}

}
