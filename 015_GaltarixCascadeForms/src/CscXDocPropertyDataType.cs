/*
 * Property value types 0 to 3, with 0 for an unknown type.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXDocPropertyDataType : int {
		CscXDocPropertyDataTypeUnknown = 0,
		CscXDocPropertyDataTypeString,
		CscXDocPropertyDataTypeBool,
		CscXDocPropertyDataTypePercentAsDouble
	}
}
