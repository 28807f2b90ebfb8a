namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationMoved event.</summary>
	public class _IMpsViewerEvents_AnnotationMovedEvent
	{
		/// <summary>
		/// Mirrors ZoneMoved, but indexes by annIndex rather than zoneIndex.
		/// </summary>
		public int annIndex;
		public bool bCancel;

		public _IMpsViewerEvents_AnnotationMovedEvent(int annIndex, bool bCancel)
		{
			this.annIndex = annIndex;
			this.bCancel = bCancel;
		}
	}

}
