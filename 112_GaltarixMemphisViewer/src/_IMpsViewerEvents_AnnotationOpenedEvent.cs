namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationOpened event.</summary>
	public class _IMpsViewerEvents_AnnotationOpenedEvent
	{
		/// <summary>
		/// Has bCancel like the add, delete and move events, and handlers may set it.
		/// </summary>
		public int annIndex;
		public bool bCancel;

		public _IMpsViewerEvents_AnnotationOpenedEvent(int annIndex, bool bCancel)
		{
			this.annIndex = annIndex;
			this.bCancel = bCancel;
		}
	}

}
