namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneDeleted event.</summary>
	public class _IMpsViewerEvents_ZoneDeletedEvent
	{
		public int zoneIndex;
		/// <summary>
		/// bCancel starts as whatever the caller passed in, and handlers may overwrite it.
		/// </summary>
		public bool bCancel;

		public _IMpsViewerEvents_ZoneDeletedEvent(int zoneIndex, bool bCancel)
		{
			this.zoneIndex = zoneIndex;
			this.bCancel = bCancel;
		}
	}

}
