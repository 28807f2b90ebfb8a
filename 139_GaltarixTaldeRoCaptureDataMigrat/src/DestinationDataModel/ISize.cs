/*
 * Splits a row's estimated size into fixed-width and variable parts.
 */
namespace Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel
{
    internal interface ISize
    {
        long GetConstantSizeInBytes();

        long GetVariableSizeInBytes();
    }
}
