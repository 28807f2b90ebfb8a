/*
 * Alternative sources numbered 0 to 3 with explicit values.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocAlternativeSource : int
	{
		CscASRulesBased = 0, 
		CscASSpecific = 1, 
		CscASGeneric = 2, 
		CscASDatabase = 3
	}
}
