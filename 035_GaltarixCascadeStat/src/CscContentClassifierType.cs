/*
 * Names two top-level classifier types with the fixed integers 0 and 1.
 */
using System;
using System.Runtime.InteropServices;
namespace Galtarix.Cascade.Stat
{
// CscContentClassifierType
public enum CscContentClassifierType
	{
	TopLevelTypeAFC = 0,
	TopLevelTypeTextClassifier = 1
	} // typedef enum	
}
