namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationDeleted2 event.</summary>
	public class _IMpsViewerEvents_AnnotationDeleted2Event
	{
		/// <summary>
		/// Like ZoneDeleted2, it has no bCancel: the constructor takes annIndex alone.
		/// </summary>
		public int annIndex;

		public _IMpsViewerEvents_AnnotationDeleted2Event(int annIndex)
		{
			this.annIndex = annIndex;
		}
	}

}
