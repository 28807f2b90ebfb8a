/*
 * Declares a serializable enum of relational server kinds, numbered explicitly from 1 so 0 matches
 * no member.
 */
using System.Runtime.Serialization;

// QUANODORDataContracts.XSDtoC#: <xsd:simpleType name="eRelationalServerType">
namespace Galtarix.QUANODOR
{
    [DataContract]
    public enum eRelationalServerType
    {
        [EnumMember]
        MSSql = 1,
        [EnumMember]
        ODBC = 2,
        [EnumMember]
        Oracle = 3,
        [EnumMember]
        Others = 4
    }
}
