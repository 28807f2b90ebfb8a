namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the AnnotationDeleted event.</summary>
	public class _IMpsViewerEvents_AnnotationDeletedEvent
	{
		/// <summary>
		/// A handler's write to bCancel persists on this instance after the handler returns.
		/// </summary>
		public int annIndex;
		public bool bCancel;

		public _IMpsViewerEvents_AnnotationDeletedEvent(int annIndex, bool bCancel)
		{
			this.annIndex = annIndex;
			this.bCancel = bCancel;
		}
	}

}
