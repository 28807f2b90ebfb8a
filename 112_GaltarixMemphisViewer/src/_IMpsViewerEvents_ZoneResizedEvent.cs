namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneResized event.</summary>
	public class _IMpsViewerEvents_ZoneResizedEvent
	{
		public int zoneIndex;
		/// <summary>
		/// zoneIndex is stored as given, with no range check, so negative values are kept too.
		/// </summary>
		public bool bCancel;

		public _IMpsViewerEvents_ZoneResizedEvent(int zoneIndex, bool bCancel)
		{
			this.zoneIndex = zoneIndex;
			this.bCancel = bCancel;
		}
	}

}
