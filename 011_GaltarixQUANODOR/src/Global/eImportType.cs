/*
 * Distinguishes a manual import from an automatic one, numbered from 1, so zero has no name.
 */
namespace Galtarix.QUANODOR.Global
{
    public enum eImportType
    {
        ManualImport = 1,
        AutomaticImport = 2
    }
}
