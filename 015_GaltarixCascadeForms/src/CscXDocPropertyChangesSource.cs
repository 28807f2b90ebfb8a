/*
 * Where a property change came from: 0 unknown, 1 script, 2 processing.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXDocPropertyChangesSource : int {
		CscXDocPropertyChangesSourceUnknown = 0,
		CscXDocPropertyChangesSourceScript,
		CscXDocPropertyChangesSourceProcessing
	}
}
