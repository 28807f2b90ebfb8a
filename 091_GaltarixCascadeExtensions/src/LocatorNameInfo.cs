/*
 * Pairs a name with a subfield name, treating two pairs as equal when both strings match and
 * hashing them by their joined "Name.SubFieldName" text.
 */
using System;

namespace Galtarix.Cascade.Extensions
{
    public class LocatorNameInfo : System.IEquatable<LocatorNameInfo>
    {
        public string Name;
        public string SubFieldName;

        public LocatorNameInfo(string name, string subFieldName)
        {
            Name = name;
            SubFieldName = subFieldName;
        }

        public string NameDotSubFieldName
        {
            get
            {
                // For example, Name "Total" and SubFieldName "Amount" give "Total.Amount".
                return string.Format("{0}.{1}", Name, SubFieldName);
            }
        }

        public bool Equals(LocatorNameInfo other)
        {
            return Name.Equals(other.Name) && SubFieldName.Equals(other.SubFieldName);
        }

        public override int GetHashCode()
        {
            // Equal pairs give equal text and so equal hashes.
            return NameDotSubFieldName.GetHashCode();
        }
    }
}
