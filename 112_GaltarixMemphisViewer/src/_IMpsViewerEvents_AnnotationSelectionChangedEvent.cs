/*
 * Carries an annotation index, whether it became selected, and a cancel flag as public fields, so
 * a handler's writes stay visible on the one shared instance.
 */
namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationSelectionChanged event.</summary>
	public class _IMpsViewerEvents_AnnotationSelectionChangedEvent
	{
		public int annIndex;
		public bool bSelected;
		public bool bCancel;

		public _IMpsViewerEvents_AnnotationSelectionChangedEvent(int annIndex, bool bSelected, bool bCancel)
		{
			this.annIndex = annIndex;
			this.bSelected = bSelected;
			this.bCancel = bCancel;
		}
	}

}
