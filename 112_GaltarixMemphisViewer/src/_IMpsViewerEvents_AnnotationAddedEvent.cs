namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationAdded event.</summary>
	public class _IMpsViewerEvents_AnnotationAddedEvent
	{
		/// <summary>
		/// annIndex is kept as passed, with no bounds check.
		/// </summary>
		public int annIndex;
		public bool bCancel;

		public _IMpsViewerEvents_AnnotationAddedEvent(int annIndex, bool bCancel)
		{
			this.annIndex = annIndex;
			this.bCancel = bCancel;
		}
	}

}
