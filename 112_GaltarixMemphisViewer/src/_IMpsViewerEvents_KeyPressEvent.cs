namespace Galtarix.Memphis.Viewer

{
	/// <summary>Represents the parameters used with the KeyPress event.</summary>
	public class _IMpsViewerEvents_KeyPressEvent
	{
		/// <summary>
		/// keyAscii is the sole field, and there is no bHandled flag.
		/// </summary>
		public short keyAscii;

		public _IMpsViewerEvents_KeyPressEvent(short keyAscii)
		{

			this.keyAscii = keyAscii;
		}
	}

}
