/*
 * Splits command-line arguments into option and value tokens, guided by the attributes on the
 * target properties. Options are handled first. Each option is located and emitted as a token,
 * then its argument, plus any value argument it consumed, is removed, so positional indexes count
 * only what remains. The method is an iterator, so nothing runs until the result is enumerated,
 * not even the null checks.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Galtarix.Transformation.Shared.CommandLine.Attributes;
using Galtarix.Transformation.Shared.CommandLine.Extensions;
using Galtarix.Transformation.Shared.Extensions;

namespace Galtarix.Transformation.Shared.CommandLine
{
    public static class Tokenizer
    {
        public static IEnumerable<Token> Tokenize(IList<PropertyInfo> properties, IList<string> args, CommandLineParserSettings settings = null)
        {
            if (properties == null || args == null)
            {
                throw new ArgumentException();
            }

            settings = settings ?? new CommandLineParserSettings();

            // The first element is the executable name; Skip also produces a copy, so the removals
            // below leave the caller's list untouched.
            args = args.Skip(1).ToList(); // Remove exe name

            IEnumerable<OptionParameterAttribute> optionParameters = properties
                .Select(o => o.Get<OptionParameterAttribute>())
                .Where(o => o != null);
            foreach (var options in optionParameters)
            {
                var index = GetArgumentIndex(args, options, settings);
                // int.MaxValue is GetArgumentIndex's not-found result; the switch then yields no
                // token and the parser later applies its Default.
                if (index == int.MaxValue)
                {
                    continue;
                }

                var name = GetArgumentName(args[index], options, settings);
                var removeCount = options.HasValue ? 2 : 1;

                if (options.HasValue)
                {
                    // "/o /m" or "/o:/m"
                    var argumentWithoutPrefix = RemoveParameterPrefix(args[index], settings);
                    // A joined value is recognised only for the short name, and this comparison
                    // ignores case whatever the settings say. For "/ofoo" with ShortName "o", the
                    // stripped text "ofoo" is longer than "o", so the value is "foo" and only one
                    // argument is removed.
                    if ((argumentWithoutPrefix.Length > name.Length)
                        && (string.Compare(name, options.ShortName, StringComparison.InvariantCultureIgnoreCase) == 0))
                    {
                        // Found something like "/o:/m"
                        removeCount = 1;
                        var value = argumentWithoutPrefix.Substring(options.ShortName.Length,
                                                argumentWithoutPrefix.Length - options.ShortName.Length);
                        yield return new Token(name, value);
                    }
                    else
                    {
                        // Found something like "/o /m"
                        if (index + 1 >= args.Count)
                        {
                            throw new ArgumentException("Missing value for switch '" + args[index] + "'.");
                        }

                        yield return new Token(name, args[index + 1]);
                    }
                }
                else
                {
                    yield return new Token(name);
                }

                // Removing the consumed arguments stops later searches from matching them again
                // and keeps them out of the positional count.
                args.RemoveRange(index, removeCount);
            }

            var valueParameters = properties
                .Select(v => v.Get<ValueParameterAttribute>())
                .Where(v => v != null);
            foreach (var values in valueParameters)
            {
                var value = GetArgumentValue(args, values, settings);
                // An empty result means no positional argument exists at that index, so no token
                // is emitted and the Default applies.
                if (!string.IsNullOrEmpty(value))
                {
                    yield return new Token(value, values.Index);
                }
            }
        }

        /// <summary>
        /// Returns the index of the first argument that equals a prefix+name candidate or, for
        /// value switches, merely starts with one. With both prefixes, short "o" and long "out"
        /// give the candidates "/o", "/out", "-o" and "-out"; an empty name adds no candidate.
        /// </summary>
        internal static int GetArgumentIndex(IList<string> args, OptionParameterAttribute optionParameters, CommandLineParserSettings settings = null)
        {
            settings = settings ?? new CommandLineParserSettings();
            var stringComparison = settings.CaseSensitive ? StringComparison.InvariantCulture : StringComparison.InvariantCultureIgnoreCase;

            var argumentNames = new[] { optionParameters.ShortName, optionParameters.LongName };
            var posiblePrefixes = settings.ParameterPrefixes.SelectMany(
                g => argumentNames.Where(c => !string.IsNullOrEmpty(c)).Select(c => g + c)).ToList();
            for (var i = 0; i < args.Count; i++)
            {
                if (posiblePrefixes.Any(possibility => string.Compare(possibility, args[i], stringComparison) == 0))
                {
                    return i;
                }

                if (optionParameters.HasValue && posiblePrefixes.Any(possibility => args[i].StartsWith(possibility, stringComparison)))
                {
                    return i;
                }
            }

            return int.MaxValue;
        }

        /// <summary>
        /// Maps a found argument back to the attribute's own spelling of the name. It tries an
        /// exact short match, then an exact long match, then, for value switches, a short-name
        /// prefix; an empty result means none fit.
        /// </summary>
        internal static string GetArgumentName(string arg, OptionParameterAttribute options, CommandLineParserSettings settings)
        {
            var argWithoutPrefix = RemoveParameterPrefix(arg, settings);
            var stringComparison = settings.CaseSensitive ? StringComparison.InvariantCulture : StringComparison.InvariantCultureIgnoreCase;

            if (string.Compare(argWithoutPrefix, options.ShortName, stringComparison) == 0)
            {
                return options.ShortName;
            }

            if (string.Compare(argWithoutPrefix, options.LongName, stringComparison) == 0)
            {
                return options.LongName;
            }

            if (options.HasValue && argWithoutPrefix.StartsWith(options.ShortName, stringComparison))
            {
                return options.ShortName;
            }

            return string.Empty;
        }

        private static string RemoveParameterPrefix(string value, CommandLineParserSettings settings)
        {
            // Removes every occurrence of each prefix, not only a leading one, so "/o:/m" becomes
            // "o:m".
            return settings.ParameterPrefixes.Aggregate(value, (current, parameterPrefix) => current.Replace(parameterPrefix, string.Empty));
        }

        internal static string GetArgumentValue(IEnumerable<string> args, ValueParameterAttribute valueParameters, CommandLineParserSettings settings)
        {
            // Arguments starting with any prefix are skipped and Index counts the rest from zero;
            // remaining ["in.txt", "/x", "out.txt"] with Index 1 gives "out.txt".
            var arg = args
                .Where(source => !settings.ParameterPrefixes.Any(parameterPrefix => source.StartsWith(parameterPrefix)))
                .ElementAtOrDefault(valueParameters.Index);

            return arg ?? string.Empty;
        }
    }
}
