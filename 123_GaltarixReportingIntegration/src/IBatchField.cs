/*
 * Declares a read-write name and value pair for a batch field.
 */
namespace Galtarix.Reporting.Integration
{
    public interface IBatchField
    {
        string Name { get; set; }
        string Value { get; set; }
    }
}
