/*
 * Options for switch matching: case sensitivity, and whether a hyphen is accepted alongside the
 * slash as a prefix.
 */
namespace Galtarix.Transformation.Shared.CommandLine
{
    public class CommandLineParserSettings
    {
        public bool CaseSensitive { get; set; }

        public bool AllowHyphenParameter { get; set; }

        public string[] ParameterPrefixes
        {
            get
            {
                return AllowHyphenParameter ? new[] { "/", "-" } : new[] { "/" };
            }
        }
    }
}
