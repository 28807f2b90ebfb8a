/*
 * Enumerations shared between client and server as WCF data contracts; every value carries
 * EnumMember, since the serializer sends only enum values marked that way.
 */
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR
{
    [DataContract]
    public enum eWeightEvalType
    {
        [EnumMember]
        WeightEvalUniform,

        [EnumMember]
        WeightEvalSlen,

        [EnumMember]
        WeightEvalSlenFreq,

        [EnumMember]
        WeightEvalUserDef,

        [EnumMember]
        WeightEvalDatabase
    }

    [DataContract]
    public enum eDatabaseSearchType
    {
        [EnumMember]
        eExactSearch,

        [EnumMember]
        eFastFuzzy,

        [EnumMember]
        eFullFuzzy
    }

    [DataContract]
    public enum eSearchMap
    {
        [EnumMember]
        eNoMap,

        [EnumMember]
        eFieldMap,

        [EnumMember]
        eWordMap,

        [EnumMember]
        eFullMap
    }

    [DataContract]
    public enum eMatchingType
    {
        [EnumMember]
        eMatchQuery  = (1 << 0),

        [EnumMember]
        eMatchTarget = (1 << 1),
        /// <summary>
        /// The values are eMatchQuery 1, eMatchTarget 2 and eMatchBoth 0, not the 3 that combining
        /// the first two flags would give.
        /// </summary>
        [EnumMember]
        eMatchBoth   = (0)
    }

    [DataContract]
    public enum eSearchPriority
    {
        [EnumMember]
        HighPriority,
        [EnumMember]
        NormalPriority
    }
}
