using System.Collections.Generic;
using System.Runtime.Serialization;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// Determines if and how the result map is created during a search
  /// </summary>
  [DataContract(Name = "SearchMap", Namespace = Interface.Namespace)]
  public enum SearchMap
  {
    /// <summary>
    /// No search map is created.
    /// </summary>
    [EnumMember]
    NoMap,

    /// <summary>
    /// Searchmap consists of exact matches of words, no fuzziness is involved when mapping words.
    /// </summary>
    [EnumMember]
    FieldMap,

    /// <summary>
    /// A mapping of fields for each word is created.
    /// </summary>
    [EnumMember]
    WordMap,

    /// <summary>
    /// Full map - fields are weighted with subfield weights in addition to the
    /// normal word weights.
    /// </summary>
    [EnumMember]
    FullMap
  };

  /// <summary>
  /// This is a synonym for the MatchingStrategy type
  /// </summary>
  [DataContract(Name = "MatchingType", Namespace = Interface.Namespace)]
  public enum MatchingType
  {
    [EnumMember]
    MatchQuery = 1,
    [EnumMember]
    MatchTarget = 2,
    [EnumMember]
    MatchBoth = 0
  } ;
    /// <summary>
  /// Weight evaluation method used for searching by Galtarix QUANODOR
  /// </summary>
  [DataContract(Name = "WeightEvalType", Namespace = Interface.Namespace)]
  public enum WeightEvalType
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
  } ;

  /// <summary>
  /// Search mode used for searching by Galtarix QUANODOR
  /// </summary>
  [DataContract(Name = "SearchMode", Namespace = Interface.Namespace)]
  public enum SearchMode
  {
    /// <summary>
    /// Exact search for a given query - no fuzzy matching will be performed.
    /// </summary>
    [EnumMember]
    ExactSearch,
    /// <summary>
    /// Fuzzy search with the mode "skip above" enabled. This mode doesn't skip the 
    /// edges with the same word - it just skips edges with two different words 
    /// and above the threshold when the mode "skip above" is enabled.
    /// </summary>
    [EnumMember]
    FastFuzzy,

    /// <summary>
    /// Fuzzy search with the algorithm which 100% respects item threshold (including edges between same word).
    /// </summary>
    [EnumMember]
    FullFuzzy
  };

  /// <summary>
  /// Search priority which can be used by Galtarix QUANODOR to give some searches higher
  /// priority than others.
  /// </summary>
  [DataContract(Name = "SearchPriority", Namespace = Interface.Namespace)]
  public enum SearchPriority
  {
    /// <summary>
    /// A search that spends maximal time to be run.  Use this priority for searches
    /// that are not very time critical.
    /// </summary>
    [EnumMember]
    HighPriority,
    /// <summary>
    /// A search made with normal priority.
    /// </summary>
    [EnumMember]
    NormalPriority,
  };

  [DataContract(Name = "SearchStringType", Namespace = Interface.Namespace)]
  public enum SearchStringType
  {
    [EnumMember]
    Auto,
    [EnumMember]
    Short,
    [EnumMember]
    IntNum,
    [EnumMember]
    RealNum,
    [EnumMember]
    Date,
    [EnumMember]
    Phone,
    [EnumMember]
    Code,
    [EnumMember]
    Alfa,
    [EnumMember]
    AlfaNum,
    [EnumMember]
    Const,
    [EnumMember]
    Uri,
    [EnumMember]
    XmlBeginTag,
    [EnumMember]
    XmlEndTag,
    [EnumMember]
    Invalid,
    [EnumMember]
    Default
  } ;

 

  /// <summary>
  /// The ResultItem class contains all of the information returned about a found document/record.
  /// </summary>
  [DataContract(Name = "ResultItem", Namespace = Interface.Namespace)]
  public class ResultItem : IExtensibleDataObject
  {
    [DataMember(Name = "RecordId", Order = 1)]
    public ulong RecordId { get; set; }

    [DataMember(Name = "Score", Order = 2)]
    public float Score { get; set; }

    [DataMember(Name = "WordEdges", Order = 3)]
    public List<EdgeItem> WordEdges { get; private set; }

    [DataMember(Name = "FieldEdges", Order = 4)]
    public List<EdgeItem> FieldEdges { get; private set; }

    [DataMember(Name = "WordList", Order = 5)]
    public List<List<string>> WordList { get; set; }


    public virtual ExtensionDataObject ExtensionData { get; set; }

    public ResultItem()
    {
      RecordId = 0;
      Score = 0.0F;

      WordEdges = new List<EdgeItem>();
      FieldEdges = new List<EdgeItem>();
      WordList = new List<List<string>>();
    }
  };

  [DataContract(Name = "EdgeItem", Namespace = Interface.Namespace)]
  public class EdgeItem : IExtensibleDataObject
  {
    [DataMember(Name = "FieldId", Order = 1)]
    public ushort FieldId { get; set; }

    [DataMember(Name = "SubfieldId", Order = 2)]
    public ushort SubfieldId { get; set; }

    [DataMember(Name = "QueryCount", Order = 3)]
    public ushort QueryCount { get; set; }

    [DataMember(Name = "QueryWeight", Order = 4)]
    public float QueryWeight { get; set; }

    [DataMember(Name = "TargetWeight", Order = 5)]
    public float TargetWeight { get; set; }

    [DataMember(Name = "Score", Order = 6)]
    public float Score { get; set; }

    [DataMember(Name = "TargetFrequency", Order = 7)]
    public uint TargetFrequency { get; set; }

    [DataMember(Name = "QueryLength", Order = 8)]
    public short QueryLength { get; set; }

    [DataMember(Name = "TargetLength", Order = 9)]
    public short TargetLength { get; set; }

    public virtual ExtensionDataObject ExtensionData { get; set; }


    public EdgeItem()
    {
      FieldId = 0;
      SubfieldId = 0;
      QueryCount = 0;
      QueryWeight = 0;
      TargetWeight = 0;
      Score = 0.0F;
      TargetFrequency = 0;
      QueryLength = 0;
      TargetLength = 0;
    }
  }
}
