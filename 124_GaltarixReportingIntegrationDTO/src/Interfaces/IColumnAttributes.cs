/*
 * Read-only column metadata: column name, required flag, .NET data type and a type-name string.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IColumnAttributes
    {
        #region Properties
        string ColumnName { get; }

        bool IsRequired { get; }

        Type DataType { get; }

        string PropertyType { get; }
        #endregion
    }
}
