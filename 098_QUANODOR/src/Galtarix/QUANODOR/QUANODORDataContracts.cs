/*
 * Declares enums marked for WCF data contracts, with [EnumMember] on each value so
 * DataContractSerializer exchanges them by member name. eKSSStatus numbers its values from 1; the
 * other four take default numbering from 0, so inserting or reordering their members shifts the
 * integers while the serialized names stay.
 */
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR
{
    // QUANODORDataContracts.XSDtoC#: <xsd:simpleType name="eKSSStatus">
    [DataContract]
    public enum eKSSStatus
    {
        [EnumMember]
        Ready = 1,
        [EnumMember]
        OnLoad = 2,
        [EnumMember]
        OnError = 3
    }

    [DataContract]
    public enum eDatabaseConfigurationStatus
    {
        [EnumMember]
        Created,
        [EnumMember]
        Ready,
        [EnumMember]
        Importing,
        [EnumMember]
        Loading,
        [EnumMember]
        Error,
        [EnumMember]
        Unloading,
        [EnumMember]
        ReviewSettings
    }

    [DataContract]
    public enum eDatabaseType
    {
        [EnumMember]
        TextFile,
        [EnumMember]
        RelationalDBServer
    }

    [DataContract]
    public enum eExceptionClass
    {
        [EnumMember]
        Unknown,
        [EnumMember]
        EndpointNotFoundException,
        [EnumMember]
        SecurityAccessDeniedException
    }

    [DataContract]
    public enum eExceptionType
    {
        [EnumMember]
        Unknown,
        [EnumMember]
        expected,
        [EnumMember]
        fatal
    }
}
