/*
 * Defines the request and response payloads of a search, sent as data contracts whose Order values
 * fix the element order on the wire. SearchQuery keeps one entry per query word across four
 * parallel lists, and every AddWord overload funnels into the five-argument form. That form fills
 * in the defaults of weight 1, field target 0 and string type Auto. SearchResult returns the
 * scored ResultItem list with optional piggyback records and the database revision. Both types
 * implement IExtensibleDataObject, so members they do not declare survive a round trip.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// A SearchQuery is given as a paramter when performing a search.
  /// </summary>
  [DataContract(Name = "SearchQuery", Namespace = Interface.Namespace)]
  public class SearchQuery : IExtensibleDataObject
  {
    /// <summary>
    /// Text, FieldWeights, DatabaseFieldTargets and QuerySearchStringTypes stay index-aligned:
    /// entry i of each describes word i, so adding to or replacing one list without the others
    /// breaks that alignment.
    /// </summary>
    [DataMember(Name = "Text", Order = 1)]
    public List<string> Text { get; private set; }

    [DataMember(Name = "FieldWeights", Order = 2)]
    public List<int> FieldWeights { get; private set; }

    [DataMember(Name = "SearchMode", Order = 3)]
    public SearchMode SearchMode { get; set; }

    [DataMember(Name = "MaximumResults", Order = 4)]
    public uint MaximumResults { get; set; }

    [DataMember(Name = "MinimumThreshold", Order = 5)]
    public double MinimumThreshold { get; set; }

    [DataMember(Name = "MapType", Order = 6)]
    public SearchMap MapType { get; set; }

    [DataMember(Name = "WeightType", Order = 7)]
    public WeightEvalType WeightType { get; set; }

    [DataMember(Name = "MatchingType", Order = 8)]
    public MatchingType MatchingType { get; set; }

    [DataMember(Name = "NumberOfPiggybackRecords", Order = 9)]
    public int NumberOfPiggybackRecords { get; set; }

    [DataMember(Name = "HighPriorityRequest", Order = 10)]
    public bool HighPriorityRequest { get; set; }

    [DataMember(Name = "OptimizeForPrecision", Order = 11)]
    public bool OptimizeForPrecision { get; set; }

    [DataMember(Name = "MaxIntermediateResults", Order = 12)]
    public int MaxIntermediateResults { get; set; }

    [DataMember(Name = "QuerySearchStringTypes", Order = 13)]
    public List<SearchStringType> QuerySearchStringTypes { get; set; }

    [DataMember(Name = "DatabaseFieldTargets", Order = 14)]
    public List<int> DatabaseFieldTargets { get; set; }

    [DataMember(Name = "FilteringItems", Order = 15)]
    public List<FilterItem> FilteringItems { get; set; }

    [DataMember(Name = "QueryIsFormatted", Order = 16)]
    public bool QueryIsFormatted { get; set; }

    /// <summary>
    /// Holds data members sent by a newer contract that this class does not declare, so
    /// re-serializing the object does not drop them.
    /// </summary>
    public virtual ExtensionDataObject ExtensionData { get; set; }

    public SearchQuery()
    {
      Text = new List<string>();
      FieldWeights = new List<int>();
      // Defaults give a full fuzzy search returning at most 100 results scoring at least 0.7, with
      // no map and no piggyback records.
      MaximumResults = 100;
      MinimumThreshold = 0.7;
      NumberOfPiggybackRecords = 0;
      SearchMode = SearchMode.FullFuzzy;
      MapType = SearchMap.NoMap;
      WeightType = WeightEvalType.WeightEvalSlenFreq;
      MatchingType = MatchingType.MatchTarget;
      HighPriorityRequest = false;
      OptimizeForPrecision = false;
      MaxIntermediateResults = 2000;
      QuerySearchStringTypes = new List<SearchStringType>();
      DatabaseFieldTargets = new List<int>();
      // Left null rather than empty, unlike the other lists, so code reading it must check for
      // null.
      FilteringItems = null;
      QueryIsFormatted = false;
    }

    public void AddWord(string word)
    {
      AddWord(word, 1);
    }

    public void AddWord(string word, int wordWeight)
    {
      AddWord(word, wordWeight, SearchStringType.Auto);
    }

    public void AddWord(string word, int wordWeight, SearchStringType stringType)
    {
      AddWord(word, wordWeight, 0, stringType);
    }

    public void AddWord(string word, int wordWeight, int databaseFieldTarget)
    {
      AddWord(word, wordWeight, databaseFieldTarget, SearchStringType.Auto);
    }

    /// <summary>
    /// Example: AddWord("smith") calls AddWord("smith", 1), then ("smith", 1, Auto), then this
    /// method with ("smith", 1, 0, Auto). It appends those four values at the same index of the
    /// four lists.
    /// </summary>
    public void AddWord(string word, int wordWeight, int databaseFieldTarget, SearchStringType stringType)
    {
      Text.Add(word);
      FieldWeights.Add(wordWeight);
      DatabaseFieldTargets.Add(databaseFieldTarget);
      QuerySearchStringTypes.Add(stringType);
    }
  };

  /// <summary>
  /// A SearchResult is given as a response when a search is performed.
  /// </summary>
  [DataContract(Name = "SearchResult", Namespace = Interface.Namespace)]
  public class SearchResult : IExtensibleDataObject
  {
    [DataMember(Name = "Results", Order = 1)]
    public List<ResultItem> Results { get; private set; }

    [DataMember(Name = "PiggybackRecords", Order = 2)]
    public List<string> PiggybackRecords { get; set; }

    [DataMember(Name = "RevisionNumber", Order = 3)]
    public int RevisionNumber { get; set; }

    [DataMember(Name = "ProcessedBy", Order = 4)]
    public string ProcessedBy { get; set; }

    public virtual ExtensionDataObject ExtensionData { get; set; }

    public SearchResult()
    {
      Results = new List<ResultItem>();
      // Null rather than an empty list, so a result without piggyback records has to be checked
      // for null.
      PiggybackRecords = null;
      RevisionNumber = 0;
      // Starts empty and is only filled from the serialized response.
      ProcessedBy = string.Empty;
    }
  };
}
