// Stand-in for the native document engine (see EngineObject.cs): a document's field is a validation item, which the
// validation methods validate by its text. A standard validation checks the text's length and characters as its
// settings ask; a date validation reads the text as a date (of the current culture: a date formatter's work is the
// engine's) and checks it against the days allowed before and after its reference date; a regular-expression
// validation takes a text that one of its expressions matches as a whole. A multi-field script
// validation keeps its fields in one list of names, which adding, removing, moving and renaming a field change and
// FieldCount and FieldName read.
using System;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscXDocFieldClass : ICscXDocValidationItem
    {
        /// <summary>The text of a validation item.</summary>
        internal static string TextOf(ICscXDocValidationItem item) => As<CscXDocFieldClass>(item)?.Text ?? string.Empty;
    }

    internal partial class CscStandardValidationClass
    {
        public override bool ValidateSingleField(ICscXDocValidationItem pValItem, out string ErrDescription)
        {
            string text = CscXDocFieldClass.TextOf(pValItem);
            string allowed = Convert<string>(AllowedCharacters), disallowed = Convert<string>(DisallowedCharacters);
            if (text.Length == 0) ErrDescription = Convert<bool>(AllowEmptyField) ? "" : "The field is empty.";
            else if (Convert<bool>(CheckMinLength) && text.Length < MinLength) ErrDescription = "The field has fewer than " + MinLength + " characters.";
            else if (Convert<bool>(CheckMaxLength) && text.Length > MaxLength) ErrDescription = "The field has more than " + MaxLength + " characters.";
            else if (Convert<bool>(CheckAllowedCharacters) && text.Any(c => allowed.IndexOf(c) < 0)) ErrDescription = "The field holds a character that is not allowed.";
            else if (Convert<bool>(CheckDisallowedCharacters) && text.Any(c => disallowed.IndexOf(c) >= 0)) ErrDescription = "The field holds a disallowed character.";
            else ErrDescription = "";
            return ErrDescription.Length == 0;
        }
    }

    internal partial class CscDateValidationClass
    {
        public override bool ValidateSingleField(ICscXDocValidationItem pValItem, out string ErrDescription)
        {
            string text = CscXDocFieldClass.TextOf(pValItem);
            DateTime date;
            DateTime reference = ReferenceDateType == Galtarix.Cascade.Project.CscReferenceDateType.CscReferenceDateFixDate
                ? new DateTime(RefDateYear, RefDateMonth, RefDateDay) : DateTime.Today;
            if (text.Length == 0) ErrDescription = Convert<bool>(AllowEmptyField) ? "" : "The field is empty.";
            else if (!DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out date)) ErrDescription = "The field holds no date.";
            else if (CheckPast && date < reference.AddDays(-MaxDaysPast)) ErrDescription = "The date lies more than " + MaxDaysPast + " days before the reference date.";
            else if (Convert<bool>(CheckFuture) && date > reference.AddDays(Convert<int>(MaxDaysFuture))) ErrDescription = "The date lies more than " + Convert<int>(MaxDaysFuture) + " days after the reference date.";
            else ErrDescription = "";
            return ErrDescription.Length == 0;
        }
    }

    internal partial class CscRegExpValidationClass
    {
        /// <summary>Valid where an expression matches the whole text, once the expression's characters to ignore (and
        /// blanks, where it ignores them) are taken out, in either case where it ignores case; else the validation's
        /// error description (as typed, or its default localization) gives the reason.</summary>
        public override bool ValidateSingleField(ICscXDocValidationItem pValItem, out string ErrDescription)
        {
            string text = CscXDocFieldClass.TextOf(pValItem);
            bool matches = ((EngineCollection)RegularExpressions).Items.Cast<CscRegExpClass>().Any(e => Regex.IsMatch(
                new string(text.Where(c => e.IgnoreChars.IndexOf(c) < 0 && !(e.IgnoreBlanks && c == ' ')).ToArray()),
                "^(?:" + e.RegularExpression + ")$", e.IgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None));
            if (text.Length == 0) ErrDescription = Convert<bool>(AllowEmptyField) ? "" : "The field is empty.";
            else if (!matches) ErrDescription = new[] { Convert<string>(ErrorDescription), ErrorDescriptionLocalizations.Default, "The field matches none of the regular expressions." }.First(r => r.Length > 0);
            else ErrDescription = "";
            return ErrDescription.Length == 0;
        }
    }

    internal partial class CscMultiFieldScriptValidationClass
    {
        public override void AddRequiredFieldName(string Name) => Call("AddFieldName", new object[] { Name });

        public override void RemoveRequiredFieldByIndex(int Index) => Call("RemoveFieldName", new object[] { Index });

        public override void RemoveRequiredFieldByName(string Name) => Call("RemoveFieldName", new object[] { Name });

        public override void MoveRequiredField(int OldIndex, int NewIndex) => Call("MoveFieldName", new object[] { OldIndex, NewIndex });

        public override void ChangeRequiredField(int FieldIndex, string NewName) => Call("SetFieldNameByIndex", new object[] { FieldIndex, NewName });

        public override bool RequiredFieldExists(string FieldName) => Call<bool>("FieldNameExists", new object[] { FieldName });

        public override int FieldCount => Call<int>("GetFieldNameCount", new object[0]);
    }
}
