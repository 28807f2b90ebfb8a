// Stand-in for ADODB.DataTypeEnum: the ADO types of a field, with ADO's values.

namespace ADODB
{
    public enum DataTypeEnum
    {
        adEmpty = 0,
        adSmallInt = 2,
        adInteger = 3,
        adSingle = 4,
        adDouble = 5,
        adBSTR = 8,
        adBoolean = 11,
        adVariant = 12,
        adUnsignedTinyInt = 17,
        adBigInt = 20,
        adChar = 129,
        adWChar = 130,
        adNumeric = 131,
        adDBTimeStamp = 135,
        adVarChar = 200,
        adVarWChar = 202
    }
}
