// The status namespace of the Transformation's shared library that CString imports: none of its types is used
// here, and no part holds it.
namespace Galtarix.Transformation.Shared.Status
{
}
