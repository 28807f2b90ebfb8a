/*
 * Reflection-based mapping shared by every DTO. GetFields snapshots each simple-typed property
 * that carries ColumnAttributes into a table with four columns per row: name, type, attribute and
 * current value. That table feeds three things: SetFields, which fills properties from a DataRow
 * or from the table's own values; the required-value checks; and the XML text that ToString
 * produces.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DataLayer
{
    /// <summary>
    /// Base of every DTO: maps the properties that carry ColumnAttributes to and from a DataRow, and
    /// gives the XML text that the senders queue (ToString).
    /// </summary>
    [Serializable]
    public class ColumnInfo : IColumnInfo
    {
        public object[,] GetFields(Type t)
        {
            var rows = new List<object[]>();
            // GetProperties does not promise any order, so a caller must not rely on row positions
            // matching declaration order.
            foreach (PropertyInfo property in t.GetProperties())
            {
                Type type = property.PropertyType;
                var attribute = (ColumnAttributes)Attribute.GetCustomAttribute(property, typeof(ColumnAttributes));
                // Complex, nullable and array properties are skipped even when attributed. For
                // example, a Nullable<int> property fails every test here and is skipped.
                if (attribute == null || !(type.IsPrimitive || type.IsEnum || type == typeof(string) || type == typeof(DateTime) || type == typeof(decimal)))
                {
                    continue;
                }
                // Column 3 captures the value as it is at call time. Later property changes do not
                // update the table.
                rows.Add(new object[] { property.Name, type, attribute, property.GetValue(this, null) });
            }

            var result = new object[rows.Count, 4];
            for (int i = 0; i < rows.Count; i++)
            {
                for (int j = 0; j < 4; j++)
                {
                    result[i, j] = rows[i][j];
                }
            }
            return result;
        }

        public void SetFields(object[,] structureInfo, DataRow row)
        {
            for (int i = 0; i < structureInfo.GetLength(0); i++)
            {
                var attribute = (ColumnAttributes)structureInfo[i, 2];
                // With no row, the values captured in the table are written back. This allows
                // copying from the object the table was taken from.
                object value = row == null ? structureInfo[i, 3] : row[attribute.ColumnName];
                // A null or DBNull value leaves the property as it was rather than resetting it.
                if (value == null || value == DBNull.Value)
                {
                    continue;
                }
                Type type = (Type)structureInfo[i, 1];
                // The value goes through the property setter, so a DTO's setter side effects, such
                // as raising a Specified flag, still happen. For example, a long 7 read from
                // folder_key becomes int 7 through ChangeType.
                GetType().GetProperty((string)structureInfo[i, 0]).SetValue(this, type.IsEnum ? Enum.ToObject(type, value) : Convert.ChangeType(value, type), null);
            }
        }

        public bool ValidateRequiredProperties(object[,] properties, List<string> returnMessages)
        {
            bool valid = true;
            for (int i = 0; i < properties.GetLength(0); i++)
            {
                var attribute = (ColumnAttributes)properties[i, 2];
                object value = properties[i, 3];
                // Only null and empty strings fail. A value type can never be null here, so a
                // required int holding -1 still passes.
                if (attribute.IsRequired && (value == null || (value is string && ((string)value).Length == 0)))
                {
                    valid = false;
                    if (returnMessages != null)
                    {
                        // Every failing row is reported, not only the first, for example "FolderId
                        // (folder_id) is required but not set."
                        returnMessages.Add(string.Format("{0} ({1}) is required but not set.", properties[i, 0], attribute.ColumnName));
                    }
                }
            }
            return valid;
        }

        public bool ValidateRequiredProperties(object[,] properties)
        {
            return ValidateRequiredProperties(properties, null);
        }

        public bool ValidateRequiredPropertyInfo(ColumnAttributes columnAttribute, PropertyInfo property)
        {
            // This checks the attribute and the property only, never the property's value.
            return columnAttribute != null && columnAttribute.IsRequired && property != null
                && !string.IsNullOrEmpty(columnAttribute.ColumnName);
        }

        /// <summary>
        /// The XML of this object as XmlSerializer writes it for its own type, without a declaration,
        /// so the text starts with the root element; it is what the receiver reads back.
        /// </summary>
        public override string ToString()
        {
            var text = new StringBuilder();
            using (XmlWriter writer = XmlWriter.Create(text, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                // The serializer is built for the runtime type, so a subclass's own XmlRoot name
                // and namespace form the root element.
                new XmlSerializer(GetType()).Serialize(writer, this);
            }
            return text.ToString();
        }
    }
}
