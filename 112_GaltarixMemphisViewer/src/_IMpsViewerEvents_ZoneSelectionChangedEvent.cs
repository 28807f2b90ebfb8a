/*
 * Carries a zone index, whether it became selected, and a cancel flag as public fields that any
 * handler receiving this instance can read or overwrite.
 */
namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the ZoneSelectionChanged event.</summary>
	public class _IMpsViewerEvents_ZoneSelectionChangedEvent
	{
		public int zoneIndex;
		public bool bSelected;
		public bool bCancel;

		public _IMpsViewerEvents_ZoneSelectionChangedEvent(int zoneIndex, bool bSelected, bool bCancel)
		{
			this.zoneIndex = zoneIndex;
			this.bSelected = bSelected;
			this.bCancel = bCancel;
		}
	}

}
