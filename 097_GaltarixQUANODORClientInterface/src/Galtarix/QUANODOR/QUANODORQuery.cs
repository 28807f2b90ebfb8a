/*
 * Declares the enums and the SearchQuery class that are serialized as data contracts and passed to
 * the search service's Search operation. SearchQuery keeps four lists that are paired by index, so
 * entry i of each list describes the same added word. The AddWord overloads all funnel into the
 * four-argument version, which appends to every list at once. The constructor starts every list
 * empty and presets the search options, so a caller only adds words and changes the settings it
 * needs.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR
{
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
	public enum eMatchingType
	{
		[EnumMember]
		eMatchBoth,
		[EnumMember]
		eMatchQuery,
		[EnumMember]
		eMatchTarget
	}

	[DataContract]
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
	}

	[DataContract]
	public enum eSearchPriority
	{
		[EnumMember]
		HighPriority,
		[EnumMember]
		NormalPriority
	}

	[DataContract]
	public class SearchQuery : IExtensibleDataObject
	{
		/// <summary>
		/// Lists start empty rather than null, so AddWord can append at once; an untouched query
		/// carries MaximumResults 100, MinimumThreshold 0.7 and the listed enum defaults.
		/// </summary>
		public SearchQuery()
		{
			Text = new List<string>();
			FieldWeights = new List<int>();
			MaximumResults = 100;
			MinimumThreshold = 0.7;
			NumberOfPiggybackRecords = 0;
			SearchType = eDatabaseSearchType.eFullFuzzy;
			MapType = eSearchMap.eNoMap;
			WeightType = eWeightEvalType.WeightEvalSlenFreq;
			MatchingType = eMatchingType.eMatchTarget;
			HighPriorityRequest = false;
			OptimizeForPrecision = false;
			MaxIntermediateResults = 2000;
			QuerySearchStringTypes = new List<SearchStringType>();
			DatabaseFieldTargets = new List<int>();
		}

		/// <summary>
		/// The chain fills in defaults step by step: AddWord("a") becomes AddWord("a", 1), then
		/// ("a", 1, Auto), then ("a", 1, 0, Auto).
		/// </summary>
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
		/// Appends one entry to each of the four lists in a single step to keep them the same
		/// length and aligned by index; duplicate words and null words are appended as given.
		/// </summary>
		public void AddWord(string word, int wordWeight, int databaseFieldTarget, SearchStringType stringType)
		{
			Text.Add(word);
			FieldWeights.Add(wordWeight);
			DatabaseFieldTargets.Add(databaseFieldTarget);
			QuerySearchStringTypes.Add(stringType);
		}

		/// <summary>
		/// Order values fix the element order in the serialized contract, so both sides must use
		/// the same numbering.
		/// </summary>
		[DataMember(Order = 1)]
		public List<string> Text { get; private set; }

		[DataMember(Order = 2)]
		public List<int> FieldWeights { get; private set; }

		[DataMember(Order = 3)]
		public eDatabaseSearchType SearchType { get; set; }

		[DataMember(Order = 4)]
		public uint MaximumResults { get; set; }

		[DataMember(Order = 5)]
		public double MinimumThreshold { get; set; }

		[DataMember(Order = 6)]
		public eSearchMap MapType { get; set; }

		[DataMember(Order = 7)]
		public eWeightEvalType WeightType { get; set; }

		[DataMember(Order = 8)]
		public eMatchingType MatchingType { get; set; }

		[DataMember(Order = 9)]
		public int NumberOfPiggybackRecords { get; set; }

		[DataMember(Order = 10)]
		public bool HighPriorityRequest { get; set; }

		[DataMember(Order = 11)]
		public bool OptimizeForPrecision { get; set; }

		[DataMember(Order = 12)]
		public int MaxIntermediateResults { get; set; }

		/// <summary>
		/// Unlike Text and FieldWeights, these two lists have public setters; a replacement list
		/// must match Text in length and order to stay paired by index.
		/// </summary>
		[DataMember(Order = 13)]
		public List<SearchStringType> QuerySearchStringTypes { get; set; }

		[DataMember(Order = 14)]
		public List<int> DatabaseFieldTargets { get; set; }

		/// <summary>
		/// Holds data members received from the other side that this contract does not declare, so
		/// they survive a deserialize and re-serialize round trip.
		/// </summary>
		public virtual ExtensionDataObject ExtensionData { get; set; }
	}
}
