/*
 * Splits a delimited text line into fields and normalises each field. SplitLine walks the line
 * with GetNextFieldUsingDelimiters (any single character from a set) or
 * GetNextFieldUsingDelimiterItem (one multi-character string). Each of these returns a
 * RecordFilterItem holding the field and the index where the next call should start. Each
 * non-empty field then goes through FormatField: FilterString drops unwanted characters and can
 * lower the case, and SubstituteString applies the predefined accent table and then the user
 * substitution pairs. User pairs are kept twice, once as given and once formatted with the same
 * filter, in two index-aligned lists; the setters for the case mode and removed characters rebuild
 * the formatted list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared
{
    public class RecordFilter
    {
        /// <summary>
        /// Accent table used when case is kept. Each search text is replaced, in list order, with a
        /// plain spelling; umlauts and ß become two letters, so "Ä" turns into "AE" and the field
        /// grows by one character for each such letter.
        /// </summary>
        public static readonly List<SubstitutionPair> PredefinedSubstitutionStrings = new List<SubstitutionPair>
																						   {
																							   new SubstitutionPair("ä", "ae"),
																							   new SubstitutionPair("à", "a"),
																							   new SubstitutionPair("á", "a"),
																							   new SubstitutionPair("â", "a"),
																							   new SubstitutionPair("Ä", "AE"),
																							   new SubstitutionPair("À", "A"),
																							   new SubstitutionPair("Á", "A"),
																							   new SubstitutionPair("Â", "A"),
																							   new SubstitutionPair("ç", "c"),
																							   new SubstitutionPair("Ç", "C"),
																							   new SubstitutionPair("é", "e"),
																							   new SubstitutionPair("è", "e"),
																							   new SubstitutionPair("ê", "e"),
																							   new SubstitutionPair("É", "E"),
																							   new SubstitutionPair("È", "E"),
																							   new SubstitutionPair("Ê", "E"),
																							   new SubstitutionPair("í", "i"),
																							   new SubstitutionPair("ì", "i"),
																							   new SubstitutionPair("î", "i"),
																							   new SubstitutionPair("ı", "i"),
																							   new SubstitutionPair("Í", "I"),
																							   new SubstitutionPair("Ì", "I"),
																							   new SubstitutionPair("Î", "I"),
																							   new SubstitutionPair("İ", "I"),
																							   new SubstitutionPair("ö", "oe"),
																							   new SubstitutionPair("ó", "o"),
																							   new SubstitutionPair("ò", "o"),
																							   new SubstitutionPair("ô", "o"),
																							   new SubstitutionPair("Ö", "OE"),
																							   new SubstitutionPair("Ó", "O"),
																							   new SubstitutionPair("Ò", "O"),
																							   new SubstitutionPair("Ô", "O"),
																							   new SubstitutionPair("ñ", "n"),
																							   new SubstitutionPair("Ñ", "N"),
																							   new SubstitutionPair("ü", "ue"),
																							   new SubstitutionPair("ú", "u"),
																							   new SubstitutionPair("ù", "u"),
																							   new SubstitutionPair("û", "u"),
																							   new SubstitutionPair("Ü", "UE"),
																							   new SubstitutionPair("Ú", "U"),
																							   new SubstitutionPair("Ù", "U"),
																							   new SubstitutionPair("Û", "U"),
																							   new SubstitutionPair("š", "s"),
																							   new SubstitutionPair("ß", "ss"),
																							   new SubstitutionPair("Š", "S"),
																							   new SubstitutionPair("ž", "z"),
																							   new SubstitutionPair("Ž", "Z")
																						   };

        /// <summary>
        /// Lower-case subset chosen when IgnoreCharacterCase is on. FilterString has already
        /// lowered the text by then, so only lower-case entries are needed.
        /// </summary>
        public static readonly List<SubstitutionPair> PredefinedSubstitutionStringsLowerCase = new List<SubstitutionPair>
                                                                                                   {
                                                                                                       new SubstitutionPair("ä", "ae"),
                                                                                                       new SubstitutionPair("à", "a"),
                                                                                                       new SubstitutionPair("á", "a"),
                                                                                                       new SubstitutionPair("â", "a"),
                                                                                                       new SubstitutionPair("ç", "c"),
                                                                                                       new SubstitutionPair("é", "e"),
                                                                                                       new SubstitutionPair("è", "e"),
                                                                                                       new SubstitutionPair("ê", "e"),
                                                                                                       new SubstitutionPair("í", "i"),
                                                                                                       new SubstitutionPair("ì", "i"),
                                                                                                       new SubstitutionPair("î", "i"),
                                                                                                       new SubstitutionPair("ı", "i"),
                                                                                                       new SubstitutionPair("ö", "oe"),
                                                                                                       new SubstitutionPair("ó", "o"),
                                                                                                       new SubstitutionPair("ò", "o"),
                                                                                                       new SubstitutionPair("ô", "o"),
                                                                                                       new SubstitutionPair("ñ", "n"),
                                                                                                       new SubstitutionPair("ü", "ue"),
                                                                                                       new SubstitutionPair("ú", "u"),
                                                                                                       new SubstitutionPair("ù", "u"),
                                                                                                       new SubstitutionPair("û", "u"),
                                                                                                       new SubstitutionPair("š", "s"),
                                                                                                       new SubstitutionPair("ß", "ss"),
                                                                                                       new SubstitutionPair("ž", "z")
                                                                                                   };
        /// <summary>
        /// Characters dropped from field text and from substitution pairs before any substitution;
        /// an empty string means nothing is dropped.
        /// </summary>
        private string _removeCharacters = "";
        /// <summary>
        /// When true, field text and substitution pairs are lowered and the lower-case accent table
        /// is used.
        /// </summary>
        private bool _ignoreCharacterCase = true;
        /// <summary>
        /// Turns the accent table on for FormatField, SplitLine and the formatting of newly added
        /// substitution pairs.
        /// </summary>
        public bool HandlePredefinedSubstitutionStrings = false;
        /// <summary>
        /// Characters that each end a field when UseMultipleDelimiters is true; the array below
        /// holds the same characters in char form.
        /// </summary>
        private string _delimiters = ";";
        /// <summary>
        /// Kept in step with _delimiters by the Delimiters setter, so SplitLine can pass the array
        /// without converting on each call.
        /// </summary>
        private char[] _delimitersArray = new char[] { ';' };
        /// <summary>
        /// Substitution pairs exactly as added, in insertion order. Entry i matches entry i of the
        /// formatted list, and RemoveSubstitutionString relies on that.
        /// </summary>
        private List<SubstitutionPair> _originalSubstitutionPairs;
        /// <summary>
        /// The same pairs after filtering, case folding and, when handled, predefined substitution,
        /// so they match text that has gone through FormatField.
        /// </summary>
        private List<SelectableSubstitutionPair> _formattedSelectableSubstitutionPairs;
        /// <summary>
        /// Chooses between the delimiter character set (true) and the single DelimiterItem string
        /// (false).
        /// </summary>
        public bool UseMultipleDelimiters = true;
        public string DelimiterItem = ";";
        /// <summary>
        /// When no delimiter is set, true throws and false returns the whole text as one field.
        /// </summary>
        public bool ThrowErrorIfNoDelimiterIsDefined = true;
        /// <summary>
        /// Keeps fields that are empty, either in the line or after formatting, so field positions
        /// stay the same.
        /// </summary>
        public bool KeepEmptyFields = true;
        /// <summary>
        /// When true, a field that starts with FieldProtectionItem runs to the next occurrence of
        /// that item, so delimiters inside it do not split it; an empty item then makes splitting
        /// throw.
        /// </summary>
        public bool HandleProtectionItem = true;
        public string FieldProtectionItem = "\"";

        public RecordFilter()
        {
        }

        // This is the getter/setter of the _delimiters variable. This is needed to the speed improvement when using SplitLine
        public string Delimiters
        {
            get { return _delimiters; }
            set
            {
                _delimiters = value;
                // Refreshes the cached array used by SplitLine so that the string and the array
                // describe the same delimiters.
                _delimitersArray = _delimiters.ToCharArray();
            }
        }

        // This is the getter/setter of the _removeCharacters variable. This is needed to be able to use the SplitLine method
        public string RemoveCharacters
        {
            get { return _removeCharacters; }
            set
            {
                _removeCharacters = value;
                // Existing pairs were filtered with the old characters, so they are reformatted to
                // keep matching field text.
                RecreateTheFormattedSubstitutionPairs();
            }
        }

        // This is the getter/setter of the _ignoreCharacterCase variable. This is needed to be able to use the SplitLine method
        public bool IgnoreCharacterCase
        {
            get { return _ignoreCharacterCase; }
            set
            {
                _ignoreCharacterCase = value;
                // Pairs are rebuilt because pairs formatted in the other case mode would no longer
                // match: search text "AB" stays "AB" when case matters but must become "ab" once
                // field text is lowered.
                RecreateTheFormattedSubstitutionPairs();
            }
        }

        /// <summary>
        /// Rebuilds from the original pairs with the current settings; while no pair has been added
        /// it stores null.
        /// </summary>
        private void RecreateTheFormattedSubstitutionPairs()
        {
            _formattedSelectableSubstitutionPairs = CreateFormattedSelectableSubstitutionPairs(_originalSubstitutionPairs);
        }

        /// <summary>
        /// Normalises each pair the way field text is normalised. A pair is left unselected when
        /// its search text equals its replacement (a no-op) or when an earlier pair already has the
        /// same search text, so the first pair wins. For example, with ignoreCharacterCase and the
        /// predefined table on, pairs ("Ä","x") and ("ae","y") both become search text "ae", and
        /// only the first stays selected.
        /// </summary>
        public static List<SelectableSubstitutionPair> CreateFormattedSelectableSubstitutionPairs(List<SubstitutionPair> substitutionPairs, bool ignoreCharacterCase, string removeCharacters, bool handlePredefinedSubstitutionStrings)
        {
            // Null input gives null, which FormatField and SubstituteString treat as having no
            // user pairs.
            if (substitutionPairs == null)
                return null;
            var formattedSelectableSubstitutionPairs = new List<SelectableSubstitutionPair>();
            foreach (SubstitutionPair substitutionPair in substitutionPairs)
            {
                SelectableSubstitutionPair selectableSubstitutionPair = CreateSelectableSubstitutionPairFromSubstitutionPair(substitutionPair, ignoreCharacterCase, removeCharacters, handlePredefinedSubstitutionStrings);

                string formattedSearchText = selectableSubstitutionPair.Pair.SearchText;
                string replaceText = selectableSubstitutionPair.Pair.ReplaceText;
                // The duplicate check also sees unselected pairs, and unselected pairs are still
                // added, so output index i matches input index i.
                if (formattedSearchText == replaceText || formattedSelectableSubstitutionPairs.Any(pair => pair.Pair.SearchText == formattedSearchText))
                    selectableSubstitutionPair.IsSelected = false;

                formattedSelectableSubstitutionPairs.Add(selectableSubstitutionPair);
            }

            return formattedSelectableSubstitutionPairs;
        }

        /// <summary>
        /// Formats a list using this instance's current case, removal and accent settings.
        /// </summary>
        public List<SelectableSubstitutionPair> CreateFormattedSelectableSubstitutionPairs(List<SubstitutionPair> substitutionPairs)
        {
            return CreateFormattedSelectableSubstitutionPairs(substitutionPairs, _ignoreCharacterCase, _removeCharacters, HandlePredefinedSubstitutionStrings);
        }

        /// <summary>
        /// Search and replace texts both go through FilterString and then, when
        /// handlePredefinedSubstitutionStrings is on, the predefined table, as field text does.
        /// </summary>
        public static SelectableSubstitutionPair CreateSelectableSubstitutionPairFromSubstitutionPair(SubstitutionPair substitutionPair, bool ignoreCharacterCase, string removeCharacters, bool handlePredefinedSubstitutionStrings)
        {
            if (substitutionPair == null)
                return null;
            // The accent table is used only when requested, in the variant that matches the case
            // mode of FilterString.
            List<SubstitutionPair> predefinedSubstitutionPairs = null;
            if (handlePredefinedSubstitutionStrings)
                predefinedSubstitutionPairs = ignoreCharacterCase ? PredefinedSubstitutionStringsLowerCase : PredefinedSubstitutionStrings;
            string filteredSearchText = FilterString(substitutionPair.SearchText, removeCharacters, ignoreCharacterCase);
            // No user pairs are passed, so one pair's text is never rewritten by another pair.
            string formattedSearchText = SubstituteString(filteredSearchText, null, predefinedSubstitutionPairs);
            string filteredReplaceText = FilterString(substitutionPair.ReplaceText, removeCharacters, ignoreCharacterCase);
            String formattedReplaceText = SubstituteString(filteredReplaceText, null, predefinedSubstitutionPairs);
            var selectableSubstitutionPair = new SelectableSubstitutionPair
                                                 {
                                                     IsSelected = true,
                                                     Pair = new SubstitutionPair(formattedSearchText, formattedReplaceText)
                                                 };
            return selectableSubstitutionPair;
        }

        public SelectableSubstitutionPair CreateSelectableSubstitutionPairFromSubstitutionPair(SubstitutionPair substitutionPair)
        {
            // Uses the instance settings; RemoveCharacters returns the same value as
            // _removeCharacters.
            return CreateSelectableSubstitutionPairFromSubstitutionPair(substitutionPair, _ignoreCharacterCase, RemoveCharacters, HandlePredefinedSubstitutionStrings);
        }

        /// <summary>
        /// Adds one pair with the same no-op and first-wins rules as
        /// CreateFormattedSelectableSubstitutionPairs, formatting it with the current settings.
        /// Both lists grow by one, so their indexes stay aligned.
        /// </summary>
        public void AddSubstitutionString(SubstitutionPair substitutionPair)
        {
            // Both lists are created here on first use; before the first add they may be null.
            if (_originalSubstitutionPairs == null)
                _originalSubstitutionPairs = new List<SubstitutionPair>();
            if (_formattedSelectableSubstitutionPairs == null)
                _formattedSelectableSubstitutionPairs = new List<SelectableSubstitutionPair>();

            _originalSubstitutionPairs.Add(substitutionPair);
            SelectableSubstitutionPair selectableSubstitutionPair = CreateSelectableSubstitutionPairFromSubstitutionPair(substitutionPair);
            string formattedSearchText = selectableSubstitutionPair.Pair.SearchText;
            string replaceText = selectableSubstitutionPair.Pair.ReplaceText;
            if (formattedSearchText == replaceText || _formattedSelectableSubstitutionPairs.Any(pair => pair.Pair.SearchText == formattedSearchText))
                selectableSubstitutionPair.IsSelected = false;
            _formattedSelectableSubstitutionPairs.Add(selectableSubstitutionPair);
        }

        /// <summary>
        /// Removes the pair at index from both lists. An index at or past the count throws with a
        /// localised message naming the index and the count; when no pairs exist, nothing happens.
        /// </summary>
        public void RemoveSubstitutionString(int index)
        {
            if (_originalSubstitutionPairs == null)
                return;

            if (index >= _originalSubstitutionPairs.Count)
            {
                string error = String.Format(Shared_lng.WrongIndexWhileRemovingSubstitutionString, index, _originalSubstitutionPairs.Count);
                throw new Exception(error);
            }

            _originalSubstitutionPairs.RemoveAt(index);

            if (_formattedSelectableSubstitutionPairs == null)
                return;
            if (index >= _formattedSelectableSubstitutionPairs.Count)
            {
                string error = String.Format(Shared_lng.WrongIndexWhileRemovingSubstitutionString, index, _originalSubstitutionPairs.Count);
                throw new Exception(error);
            }

            // Same index as above, since the two lists are aligned.
            _formattedSelectableSubstitutionPairs.RemoveAt(index);
        }

        public void RemoveSubstitutionString(SubstitutionPair substitutionPair)
        {
            if (_originalSubstitutionPairs == null)
                return;
            // Finds the pair's position with List.IndexOf and removes it through the index
            // overload.
            int index = _originalSubstitutionPairs.IndexOf(substitutionPair);
            RemoveSubstitutionString(index);
        }

        /// <summary>
        /// Empties both lists but keeps the list objects, so later adds reuse them.
        /// </summary>
        public void CleanSubstitutionString()
        {
            if (_originalSubstitutionPairs != null)
                _originalSubstitutionPairs.Clear();
            if (_formattedSelectableSubstitutionPairs != null)
                _formattedSelectableSubstitutionPairs.Clear();
        }

        /// <summary>
        /// Counts the pairs as added, unselected ones included; returns 0 before any add.
        /// </summary>
        public int GetSubstitutionStringCount()
        {
            if (_originalSubstitutionPairs == null)
                return 0;
            return _originalSubstitutionPairs.Count;
        }

        /// <summary>
        /// Returns the pair as it was added, not its formatted form. Returns null before any add;
        /// an index past the end throws.
        /// </summary>
        public SubstitutionPair GetSubstitutionString(int index)
        {
            if (_originalSubstitutionPairs == null)
                return null;
            if (index > _originalSubstitutionPairs.Count - 1)
                throw new Exception(string.Format(Shared_lng.IndexOutOfRangeSubstitutionPairs, index,
                                                  _originalSubstitutionPairs.Count));
            return _originalSubstitutionPairs[index];
        }

        /// <summary>
        /// Copies text, skipping each character found in removeCharacters, and lowers the kept
        /// characters (current culture) when ignoreCharacterCase is set. The removal test uses the
        /// original character, so it is case-sensitive: with removeCharacters "x", "aXb" becomes
        /// "axb" when lowered, not "ab".
        /// </summary>
        public static string FilterString(string text, string removeCharacters, bool ignoreCharacterCase)
        {
            var stringBuilder = new StringBuilder(text.Length);
            foreach (char c in text)
            {
                if(String.IsNullOrEmpty(removeCharacters) || removeCharacters.IndexOf(c) == -1)
                    stringBuilder.Append(ignoreCharacterCase ? Char.ToLower(c) : c);
            }
            return stringBuilder.ToString();
        }

        /// <summary>
        /// Applies the accent table that matches the case mode, then this instance's formatted user
        /// pairs. The input is expected to have already passed through FilterString.
        /// </summary>
        public string SubstituteString(string filteredString)
        {
            List<SubstitutionPair> predefinedSubstitutionPairs = _ignoreCharacterCase ? PredefinedSubstitutionStringsLowerCase : PredefinedSubstitutionStrings;
            return SubstituteString(filteredString, _formattedSelectableSubstitutionPairs, predefinedSubstitutionPairs);
        }

        /// <summary>
        /// Applies every predefined pair first, then each selected user pair, replacing all
        /// occurrences in order, so a later pair sees the output of earlier ones. Example with the
        /// lower-case table and the pair ("mue","m"): "müller" becomes "mueller" and then "mller".
        /// </summary>
        public static string SubstituteString(string filteredString, List<SelectableSubstitutionPair> selectableSubstitutionPairs, List<SubstitutionPair> predefinedSubstitutionPairs)
        {
            // Twice the length leaves room for growth such as "ß" to "ss" before the buffer has to
            // enlarge.
            var tmpString = new StringBuilder(filteredString) {Capacity = 2*filteredString.Length};
            if (predefinedSubstitutionPairs != null)
            {
                foreach (SubstitutionPair substitutionPair in predefinedSubstitutionPairs)
                    tmpString.Replace(substitutionPair.SearchText, substitutionPair.ReplaceText);
            }

            if (selectableSubstitutionPairs != null)
            {
                foreach (SelectableSubstitutionPair selectableSubstitutionPair in selectableSubstitutionPairs)
                {
                    // Unselected pairs are skipped; empty search text is also skipped because
                    // StringBuilder.Replace rejects an empty old value.
                    if(selectableSubstitutionPair.IsSelected && !string.IsNullOrEmpty(selectableSubstitutionPair.Pair.SearchText))
                        tmpString.Replace(selectableSubstitutionPair.Pair.SearchText, selectableSubstitutionPair.Pair.ReplaceText);
                }
            }
            return tmpString.ToString();
        }

        /// <summary>
        /// Cuts text into fields from index 0 until a field getter reports -1 as the next start,
        /// formatting each non-empty field. Example with ';' and keepEmptyFields: "a;b;" gives "a",
        /// "b" and then an empty field, because the next start index 4 equals the text length.
        /// </summary>
        public static List<string> SplitLine(string text, bool useMultipleDelimiters, string delimiterItem,
                                    char[] delimiters, bool handleProtectionItem, string fieldProtectionItem,
                                    string removeCharacters, bool ignoreCharacterCase, bool keepEmptyFields,
                                    List<SelectableSubstitutionPair> formattedSelectableSubstitutionPairs, bool handlePredefinedSubstitutionStrings,
                                    bool throwErrorIfNoDelimiterIsDefined, int? expectedItemCount)
        {
            // Null text gives null rather than an empty list.
            if (text == null)
                return null;
            // Empty text yields one empty field even when keepEmptyFields is false, and the field
            // getters are never called.
            if (text == string.Empty)
                return new List<string> { string.Empty };

            // Creating list with a specified capacity is very important, because doing so will improve the speed dramatically,
            // because we prevent the growing size of the list. (Lists object grows and grows, if more items are added than the currently allocated
            // array size)
            var fieldList = expectedItemCount != null ? new List<string>((int) expectedItemCount) : new List<string>(20);

            // Seeds the loop at the first character; each pass replaces result with the next field
            // and its following start index.
            var result = new RecordFilterItem { NextFieldStartIndex = 0 };
            while (result.NextFieldStartIndex != -1)
            {
                int startIndex = result.NextFieldStartIndex;
                result = useMultipleDelimiters
                             ? GetNextFieldUsingDelimiters(text, startIndex, delimiters, handleProtectionItem,
                                                           fieldProtectionItem, throwErrorIfNoDelimiterIsDefined)
                             : GetNextFieldUsingDelimiterItem(text, startIndex, delimiterItem, handleProtectionItem,
                                                              fieldProtectionItem, throwErrorIfNoDelimiterIsDefined);
                // An empty raw field is never formatted; it is either kept as "" or dropped.
                if (string.IsNullOrEmpty(result.Field))
                {
                    if (keepEmptyFields)
                        fieldList.Add("");
                    continue;
                }

                string formattedField = FormatField(result.Field, removeCharacters, ignoreCharacterCase,
                                                    formattedSelectableSubstitutionPairs, handlePredefinedSubstitutionStrings);

                // A field can also become empty through FormatField, for example when all its
                // characters are in removeCharacters; it then follows the same keep-or-drop rule.
                if (!string.IsNullOrEmpty(formattedField))
                    fieldList.Add(formattedField);
                else if (keepEmptyFields)
                    fieldList.Add(string.Empty);
            }
            return fieldList;
        }

        /// <summary>
        /// Filters first, then substitutes. Substitution is skipped when the filtered text is
        /// empty, or when there are neither user pairs nor an accent table.
        /// </summary>
        public static string FormatField(string fieldText, string removeCharacters, bool ignoreCharacterCase, List<SelectableSubstitutionPair> formattedSelectableSubstitutionPairs, bool handlePredefinedSubstitutionStrings)
        {
            string filteredField = FilterString(fieldText, removeCharacters, ignoreCharacterCase);
            if (string.IsNullOrEmpty(filteredField))
                return filteredField;
            if ((formattedSelectableSubstitutionPairs == null || formattedSelectableSubstitutionPairs.Count == 0) && !handlePredefinedSubstitutionStrings)
                return filteredField;

            List<SubstitutionPair> predefinedSubstitutionPairs = null;
            if (handlePredefinedSubstitutionStrings)
                predefinedSubstitutionPairs = ignoreCharacterCase ? PredefinedSubstitutionStringsLowerCase : PredefinedSubstitutionStrings;
            string formattedField = SubstituteString(filteredField, formattedSelectableSubstitutionPairs, predefinedSubstitutionPairs);
            return formattedField;
        }

        /// <summary>
        /// Formats one field with this instance's settings and pairs, as SplitLine does for each
        /// field.
        /// </summary>
        public string FormatField(string fieldText)
        {
            return FormatField(fieldText, _removeCharacters, _ignoreCharacterCase, _formattedSelectableSubstitutionPairs, HandlePredefinedSubstitutionStrings);
        }

        /// <summary>
        /// expectedItemCount only presizes the result list; it neither limits nor checks the number
        /// of fields.
        /// </summary>
        public List<string> SplitLine(string text, int? expectedItemCount = null)
        {
            return SplitLine(text, UseMultipleDelimiters, DelimiterItem, _delimitersArray,
                             HandleProtectionItem, FieldProtectionItem, _removeCharacters, _ignoreCharacterCase,
                             KeepEmptyFields, _formattedSelectableSubstitutionPairs, HandlePredefinedSubstitutionStrings, ThrowErrorIfNoDelimiterIsDefined, expectedItemCount);
        }

        /// <summary>
        /// Returns the field that starts at currentIndex, together with the index just past its
        /// closing DelimiterItem, or -1 when the field runs to the end of text. A field that begins
        /// with the protection item is taken up to the closing item and may contain the delimiter.
        /// </summary>
        public static RecordFilterItem GetNextFieldUsingDelimiterItem(string text, int currentIndex,
                                                              string delimiterItem, bool handleProtectionItem,
                                                              string fieldProtectionItem, bool throwErrorIfNoDelimiterIsDefined)
        {
            // Empty text gives null; SplitLine never calls this with empty text because it returns
            // earlier.
            if (string.IsNullOrEmpty(text))
                return null;
            if (string.IsNullOrEmpty(delimiterItem))
            {
                if (throwErrorIfNoDelimiterIsDefined)
                    throw new Exception(Shared_lng.UndefinedDelimiter);
                // With the error turned off, the whole text, not just the part from currentIndex,
                // is returned as one last field.
                return new RecordFilterItem(text, -1);
            }
            // Checked on every call: handling protection requires a non-empty item.
            if (handleProtectionItem && string.IsNullOrEmpty(fieldProtectionItem))
                throw new Exception(Shared_lng.UndefinedProtectionItem);

            // Starting exactly at the end means the previous field ended with a delimiter, so one
            // empty last field is returned.
            if (currentIndex == text.Length)
                return new RecordFilterItem("", -1);

            // Only tests whether the item sits exactly at currentIndex; an item later in the field
            // leaves the field unprotected.
            bool foundFieldProtectionItem = handleProtectionItem && text.IndexOf(fieldProtectionItem, currentIndex,
                                                                       fieldProtectionItem.Length,
                                                                       StringComparison.Ordinal) != -1;

            if (foundFieldProtectionItem)
            {
                // The current field contains a field protection item, and it has to be skipped when it's field is located
                int currentIndexWhenFpiFound = currentIndex + fieldProtectionItem.Length;
                // The first following occurrence closes the protected part, so protected text
                // cannot itself contain the item.
                int nextIndex = text.IndexOf(fieldProtectionItem, currentIndexWhenFpiFound, StringComparison.Ordinal);
                // An unclosed protection item throws with the line, the item and the start index.
                if (nextIndex == -1)
                    throw new Exception(string.Format(Shared_lng.MissingProtectionItemWhileSplittingLine, text, fieldProtectionItem, currentIndex));

                int endOfFiledProtectionItem = nextIndex + fieldProtectionItem.Length;
                // True when the closing item ends the text; there is then no next field and no
                // trailing empty field.
                bool isOutsideTheLenghtOfText = endOfFiledProtectionItem > text.Length - 1;
                bool isDelimited = false;
                if (!isOutsideTheLenghtOfText)
                    isDelimited = text.IndexOf(delimiterItem, endOfFiledProtectionItem, delimiterItem.Length, StringComparison.Ordinal) != -1;

                int textLength = nextIndex - currentIndexWhenFpiFound;
                // Takes the text between the two items, without the items themselves, or "" when
                // they are adjacent.
                string currentField = textLength > 0 ? text.Substring(currentIndexWhenFpiFound, textLength) : "";

                // Example with item ' and delimiter ";": the text 'a;b';c gives field a;b, closing
                // item at 4, and next start 5 + 1 = 6.
                if (isOutsideTheLenghtOfText || isDelimited)
                {
                    // We are done.
                    int nextStartIndex = isOutsideTheLenghtOfText ? -1 : endOfFiledProtectionItem + delimiterItem.Length;
                    return new RecordFilterItem(currentField, nextStartIndex);
                }

                // From here we can assume that text[endOfFieldProtectionItem + 1] equals to the next item after the fieldProtectionItem

                // From here this is a normal processing
                int newStartIndexAfterFpi = endOfFiledProtectionItem;
                // Text after the closing item, up to the next delimiter, is appended unprotected:
                // 'a'b;c gives field ab and next start 5.
                int newDelimiterItemPosition = text.IndexOf(delimiterItem, newStartIndexAfterFpi, StringComparison.Ordinal);
                textLength = newDelimiterItemPosition == -1 ? text.Length - newStartIndexAfterFpi : newDelimiterItemPosition - newStartIndexAfterFpi;

                if (textLength > 0)
                    currentField += text.Substring(newStartIndexAfterFpi, textLength);

                // No delimiter after that means this is the last field.
                int nextStartIndexAfterFpi = newDelimiterItemPosition == -1
                                                    ? -1
                                                    : newDelimiterItemPosition + delimiterItem.Length;

                var recordFilteItemAfterFpi = new RecordFilterItem(currentField, nextStartIndexAfterFpi);
                return recordFilteItemAfterFpi;
            }

            // Unprotected field: everything up to the next delimiter, or up to the end of text
            // when none follows.
            int newCurrentIndex = currentIndex;

            int nextIndexNormal = text.IndexOf(delimiterItem, newCurrentIndex, StringComparison.Ordinal);
            int nextStartIndexNormal = nextIndexNormal == -1 ? -1 : nextIndexNormal + delimiterItem.Length;

            int textLengthNormal = nextIndexNormal == -1 ? text.Length - newCurrentIndex : nextIndexNormal - newCurrentIndex;
            string currentFieldNormal = textLengthNormal > 0 ? text.Substring(newCurrentIndex, textLengthNormal) : "";
            
            var recordFilteItem = new RecordFilterItem(currentFieldNormal, nextStartIndexNormal);
            return recordFilteItem;
        }

        /// <summary>
        /// Same walk as GetNextFieldUsingDelimiterItem, but any single character of delimiters ends
        /// a field, so each next start is the delimiter index plus one.
        /// </summary>
        public static RecordFilterItem GetNextFieldUsingDelimiters(string text, int currentIndex, char[] delimiters,
                                                              bool handleProtectionItem, string fieldProtectionItem, bool throwErrorIfNoDelimiterIsDefined)
        {
            if (string.IsNullOrEmpty(text))
                return null;
            if (delimiters == null || delimiters.Length == 0)
            {
                if (throwErrorIfNoDelimiterIsDefined)
                    throw new Exception(Shared_lng.UndefinedDelimiter);
                // With the error turned off, the whole text is returned as one last field.
                return new RecordFilterItem(text, -1);
            }

            if (handleProtectionItem && string.IsNullOrEmpty(fieldProtectionItem))
                throw new Exception(Shared_lng.UndefinedProtectionItem);

            if (currentIndex == text.Length)
                return new RecordFilterItem("", -1);

            bool foundFieldProtectionItem = handleProtectionItem && text.IndexOf(fieldProtectionItem, currentIndex,
                                                                       fieldProtectionItem.Length,
                                                                       StringComparison.Ordinal) != -1;

            if (foundFieldProtectionItem)
            {
                // The current field contains a field protection item, and it has to be skipped when it's field is located
                int currentIndexWhenFpiFound = currentIndex + fieldProtectionItem.Length;
                int nextIndex = text.IndexOf(fieldProtectionItem, currentIndexWhenFpiFound, StringComparison.Ordinal);
                if (nextIndex == -1)
                    throw new Exception(string.Format(Shared_lng.MissingProtectionItemWhileSplittingLine, text, fieldProtectionItem, currentIndex));

                int endOfFiledProtectionItem = nextIndex + fieldProtectionItem.Length;
                bool isOutsideTheLenghtOfText = endOfFiledProtectionItem > text.Length-1;
                bool isDelimited = false;
                if(!isOutsideTheLenghtOfText)
                    isDelimited = CharArrayContains(delimiters, text[endOfFiledProtectionItem]);

                int textLength = nextIndex - currentIndexWhenFpiFound;
                string currentField = textLength > 0 ? text.Substring(currentIndexWhenFpiFound, textLength) : "";

                if(isOutsideTheLenghtOfText || isDelimited)
                {
                    // We are done.
                    int nextStartIndex = isOutsideTheLenghtOfText ? -1 : endOfFiledProtectionItem + 1;
                    return new RecordFilterItem(currentField, nextStartIndex);
                }

                // From here we can assume that text[endOfFieldProtectionItem + 1] equals to the next item after the fieldProtectionItem

                // From here this is a normal processing
                int newStartIndexAfterFpi = endOfFiledProtectionItem;
                // IndexOfAny finds the nearest character from the set.
                int newDelimiterItemPosition = text.IndexOfAny(delimiters, newStartIndexAfterFpi);
                textLength = newDelimiterItemPosition == -1 ? text.Length - newStartIndexAfterFpi : newDelimiterItemPosition - newStartIndexAfterFpi;

                if(textLength > 0)
                    currentField += text.Substring(newStartIndexAfterFpi, textLength);

                int nextStartIndexAfterFpi = newDelimiterItemPosition == -1
                                                    ? -1
                                                    : newDelimiterItemPosition+1;

                var recordFilteItemAfterFpi = new RecordFilterItem(currentField, nextStartIndexAfterFpi);
                return recordFilteItemAfterFpi;
            }

            int newCurrentIndex = currentIndex;

            int nextIndexNormal = text.IndexOfAny(delimiters, newCurrentIndex);
            int nextStartIndexNormal = nextIndexNormal == -1 ? -1 : nextIndexNormal+1;

            int textLengthNormal = nextIndexNormal == -1 ? text.Length - newCurrentIndex : nextIndexNormal - newCurrentIndex;
            // Adjacent delimiters give a length of 0 and so an empty field; through SplitLine,
            // ";;" yields three empty fields.
            string currentFieldNormal = textLengthNormal > 0 ? text.Substring(newCurrentIndex, textLengthNormal) : "";
            
            var recordFilteItem = new RecordFilterItem(currentFieldNormal, nextStartIndexNormal);
            return recordFilteItem;
        }

        /// <summary>
        /// Linear search for one character. GetNextFieldUsingDelimiters has already rejected a null
        /// or empty set before calling it.
        /// </summary>
        public static bool CharArrayContains(char[] array, char characterToMatch)
        {
            foreach (var item in array)
            {
                if (item == characterToMatch)
                    return true;
            }
            return false;
        }
    }
}
