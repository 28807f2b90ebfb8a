using System;
using System.Reflection;
using System.Data;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    /// <summary>
    /// Reflection-based mapping between a DTO and a DataRow or a required-field check.
    /// </summary>
    public interface IColumnInfo
    {
        /// <summary>
        /// Gets the fields for this class and derived classes. Only the fields that are either a simple or enum type are included in the result.
        /// The returned rectangular array contains the following values (specified using their array indices): [0] name, [1] type, [2] attribute,[3] value.
        /// </summary>
        /// <param name="t">Type of the instance for which this method is examining the metadata for examination.</param>
        /// <returns>
        /// The [i, j] - th element of the returned array contains the element for the i-th row and j-th column (as described in the method description).
        /// </returns>
        object[,] GetFields(System.Type t);

        /// <summary>
        /// Takes the output object of the GetFields method, iterates its each element and sets the corresponding field in this object with it.
        /// </summary>
        /// <param name="structureInfo">Contains the field data corresponding the structure of this class. This object is in the format as does this method's 'fieldInfo' parameter.</param>
        /// <param name="row">The DataRow from which the internal fields are set. If 'row' is 'null', then the class fields are set from field attribute elements.</param>
        void SetFields(object[,] structureInfo, DataRow row);

        /// <summary>
        /// Checks if all required (based on the ColumnAttributes attribute) fields have been set.
        /// </summary>
        /// <param name="properties">Output of GetFields method.</param>
        /// <param name="returnMessages">In case of one or more of any required fields have not been set, this list with this parameter specificies what all fields have not been set in result format. Default is null.</param>
        /// <returns>Returns true if all required fields are set else returns a false.</returns>
        bool ValidateRequiredProperties(object[,] properties, List<string> returnMessages);

        /// <summary>
        /// Checks if all required (based on the ColumnAttributes attribute) fields have been set.
        /// </summary>
        /// <param name="properties">Output of GetFields method.</param>
        /// <returns>Returns true if all required fields are set else returns a false.</returns>
        bool ValidateRequiredProperties(object[,] properties);

        /// <summary>
        /// Checks if the given property indicates a required field.
        /// </summary>
        /// <param name="columnAttribute">The required ColumnAttribute of the property.</param>
        /// <param name="property">It's a required parameter.</param>
        /// <returns>
        /// At least one name must be specified in order to be returned true.
        /// </returns>
        bool ValidateRequiredPropertyInfo(ColumnAttributes columnAttribute, PropertyInfo property);
    }
}
