/*
 * Field kinds are numbered 0 to 6, and None is zero, the enum's default value.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal enum FieldType
    {
        None = 0,
        Text = 1,
        Boolean = 2,
        Choice = 3,
        Table = 4,
        Date = 5,
        Number = 6,
    }
}
