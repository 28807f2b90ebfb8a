/*
 * Error kinds; ConnectionExists is the only one and equals zero.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility
{
    public enum ErrorType
    {
        ConnectionExists
    }
}
