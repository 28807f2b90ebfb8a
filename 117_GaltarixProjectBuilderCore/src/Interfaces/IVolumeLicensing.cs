/*
 * Volume licensing operations: an availability check given a document and page recognition
 * profile, and a charge given only the document.
 */
using Galtarix.Cascade.XDoc;
using Galtarix.Memphis.Forms;
using Galtarix.Memphis.FR;

namespace Galtarix.ProjectBuilder.Core.Interfaces
{
	public interface IVolumeLicensing
	{
		void CheckAvailability(ICscXDocument document, IMpsPageRecogProfile profile);

		void Charge(ICscXDocument document);
	}
}
