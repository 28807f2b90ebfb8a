/*
 * Wraps a field name and hands out two Predicate<IField> delegates bound to this instance: one
 * tests for an exact name and one for a name that starts with it.
 */
using System;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting
{
    class FieldNameEquals
    {
        private string _fieldName;
        public FieldNameEquals(string fieldName)
        {
            _fieldName = fieldName;
        }

        public string FieldName
        {
            get { return _fieldName; }
            set { _fieldName = value; }
        }

        public Predicate<IField> Match
        {
            get { return IsMatch; }
        }
        public Predicate<IField> Prefix
        {
            get { return IsPrefix; }
        }

        private bool IsMatch(IField field)
        {
            if (field.Name == _fieldName)
            {
                return true;
            }
            return false;
        }

        private bool IsPrefix(IField field)
        {
            // String.StartsWith is culture-sensitive here, and an empty _fieldName matches every
            // field.
            if (field.Name.StartsWith(_fieldName))
            {
                return true;
            }
            return false;
        }
    }
}
