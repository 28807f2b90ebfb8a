// Stand-in for the engine's plain types: string types, query parameters, the filtering-record set.
using System;

namespace FoX.Care2
{
    public enum eStrType
    {
        Auto,
        Short,
        IntNum,
        RealNum,
        Date,
        Phone,
        Code,
        Alfa,
        AlfaNum,
        Const,
        Uri,
        XmlBeginTag,
        XmlEndTag,
        Invalid,
        Default,
        eString
    }

    public struct QueryParameters
    {
        public eQueryType MatchingType;
        public uint MaximumResults;
        public double MinThreshold;
        public int SearchType;
        public int SearchMap;
        public int WeightType;
        public bool OptimizeForPrecision;
        public uint MaximumIntermediateResults;
    }

    public struct FoxFilteringRecords { private IntPtr _state; }
}
