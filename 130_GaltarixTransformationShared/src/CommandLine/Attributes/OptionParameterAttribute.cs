/*
 * Marks a property as a named command-line switch: the tokenizer finds it by ShortName or
 * LongName, and the parser assigns Default when the switch is absent.
 */
using System;

namespace Galtarix.Transformation.Shared.CommandLine.Attributes
{
    [AttributeUsage(AttributeTargets.Property)]
    public class OptionParameterAttribute : Attribute
    {
        public OptionParameterAttribute()
            : this(string.Empty, string.Empty)
        {
        }

        public OptionParameterAttribute(char shortName, string longName)
            : this(shortName.ToString(), longName)
        {
        }

        private OptionParameterAttribute(string shortName, string longName)
        {
            ShortName = shortName;
            LongName = longName;
        }

        public string ShortName { get; set; }

        public string LongName { get; set; }

        public object Default { get; set; }

        /// <summary>
        /// When true, the switch takes a value: either the next argument or, for the short name
        /// only, text joined directly after it.
        /// </summary>
        public bool HasValue { get; set; }
    }
}
