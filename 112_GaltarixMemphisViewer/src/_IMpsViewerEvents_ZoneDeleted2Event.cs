namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneDeleted2 event.</summary>
	public class _IMpsViewerEvents_ZoneDeleted2Event
	{
		/// <summary>
		/// Has no bCancel, unlike ZoneDeleted, so handlers have no flag to set.
		/// </summary>
		public int zoneIndex;

		public _IMpsViewerEvents_ZoneDeleted2Event(int zoneIndex)
		{
			this.zoneIndex = zoneIndex;
		}
	}

}
