namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the KeyDown event.</summary>
	public class _IMpsViewerEvents_KeyDownEvent
	{
		/// <summary>
		/// Carries no bHandled or bCancel, so there is no handled or cancel flag to set.
		/// </summary>
		public short keyCode;
		public short shift;

		public _IMpsViewerEvents_KeyDownEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

}
