namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the KeyUp event.</summary>
	public class _IMpsViewerEvents_KeyUpEvent
	{
		/// <summary>
		/// Same fields as KeyDown: keyCode and shift are both shorts stored unchanged.
		/// </summary>
		public short keyCode;
		public short shift;

		public _IMpsViewerEvents_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

}
