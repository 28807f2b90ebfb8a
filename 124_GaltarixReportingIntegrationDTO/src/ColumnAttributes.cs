using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Names the staging table column behind a DTO property, whether it is required, and its type.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class ColumnAttributes : Attribute, IColumnAttributes
    {
        public ColumnAttributes(string columnName, bool isRequired, Type dataType, string propertyType)
        {
            ColumnName = columnName;
            IsRequired = isRequired;
            DataType = dataType;
            PropertyType = propertyType;
        }

        public string ColumnName { get; private set; }

        public bool IsRequired { get; private set; }

        public Type DataType { get; private set; }

        public string PropertyType { get; private set; }
    }
}
