/*
 * Sink class implementing _ICscAFClassifierEvents; its internal constructor sets the public
 * m_dwCookie field to 0.
 */
namespace Galtarix.Cascade.AFC
{
	using System.Runtime.InteropServices;


	[ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _ICscAFClassifierEvents_SinkHelper : 
		_ICscAFClassifierEvents
	{
		public int m_dwCookie;

		internal _ICscAFClassifierEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
		}
	}
}
