// Stand-in for ADODB.Field: a column of a recordset with its name, its ADO type and its value in the current row.
using System;
using System.Data;

namespace ADODB
{
    public class Field
    {
        private readonly Recordset recordset;
        private readonly DataColumn column;

        internal Field(Recordset recordset, DataColumn column)
        {
            this.recordset = recordset;
            this.column = column;
        }

        public string Name
        {
            get { return column.ColumnName; }
        }

        public DataTypeEnum Type
        {
            get
            {
                switch (System.Type.GetTypeCode(column.DataType))
                {
                    case TypeCode.String: return DataTypeEnum.adVarWChar;
                    case TypeCode.Char: return DataTypeEnum.adWChar;
                    case TypeCode.Boolean: return DataTypeEnum.adBoolean;
                    case TypeCode.Byte: return DataTypeEnum.adUnsignedTinyInt;
                    case TypeCode.Int16: return DataTypeEnum.adSmallInt;
                    case TypeCode.Int32: return DataTypeEnum.adInteger;
                    case TypeCode.Int64: return DataTypeEnum.adBigInt;
                    case TypeCode.Single: return DataTypeEnum.adSingle;
                    case TypeCode.Double: return DataTypeEnum.adDouble;
                    case TypeCode.Decimal: return DataTypeEnum.adNumeric;
                    case TypeCode.DateTime: return DataTypeEnum.adDBTimeStamp;
                    default: return DataTypeEnum.adVariant;
                }
            }
        }

        public object Value
        {
            // At EOF this gives null, unlike ADO, where reading a field with no current record
            // raises an error.
            get { return recordset.Value(column.Ordinal); }
        }
    }
}
