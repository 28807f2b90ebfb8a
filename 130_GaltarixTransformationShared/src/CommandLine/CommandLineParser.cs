/*
 * Builds an object of type T from a command line by reflection. ParseArguments hands T's public
 * properties and the raw arguments to Tokenizer. It then creates T through its parameterless
 * constructor and fills each attributed property from the matching option or positional token, or
 * from the attribute's Default when no token matches. Properties with neither attribute keep
 * whatever the constructor set.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Galtarix.Transformation.Shared.CommandLine.Extensions;

namespace Galtarix.Transformation.Shared.CommandLine
{
    public class CommandLineParser
    {
        private readonly CommandLineParserSettings _settings;

        public CommandLineParser()
            : this(new CommandLineParserSettings())
        {
        }

        public CommandLineParser(CommandLineParserSettings settings)
        {
            _settings = settings;
        }

        /// <summary>
        /// Each read returns a new parser with default settings, which means case-insensitive
        /// matching and only the slash prefix.
        /// </summary>
        public static CommandLineParser Default
        {
            get
            {
                return new CommandLineParser();
            }
        }

        /// <summary>
        /// The tokenizer skips the first argument as the executable name. ToList forces the lazy
        /// tokenizer to run here, so a missing-value ArgumentException surfaces from this call.
        /// </summary>
        public T ParseArguments<T>(IEnumerable<string> arguments)
        {
            var propertyInfos = typeof(T).GetProperties();

            var tokens = Tokenizer.Tokenize(propertyInfos, arguments.ToList(), _settings).ToList();

            return CreateResult<T>(tokens, propertyInfos);
        }

        private static T CreateResult<T>(IList<Token> tokens, IEnumerable<PropertyInfo> propertyInfos)
        {
            var result = Activator.CreateInstance<T>();

            foreach (var propertyInfo in propertyInfos)
            {
                // A property may carry both attributes; the value step runs second and overwrites
                // whatever the option step assigned, including with its Default.
                SetOptionParameters(result, propertyInfo, tokens);
                SetValueParameters(result, propertyInfo, tokens);
            }

            return result;
        }

        private static void SetOptionParameters<T>(T result, PropertyInfo propertyInfo, IEnumerable<Token> tokens)
        {
            var optionParameter = propertyInfo.Get<Attributes.OptionParameterAttribute>();
            if (optionParameter == null)
            {
                return;
            }

            // The tokenizer returns names in the attribute's own spelling, so this ordinal
            // comparison still matches when the command line used different casing.
            var possibilities = new List<string> { optionParameter.ShortName, optionParameter.LongName };
            var token = tokens.Where(t => t.Type == TokenType.Option)
                              .FirstOrDefault(t => possibilities.Any(possibility => possibility == t.Name));
            if (token == null)
            {
                SetDefaultValue(result, propertyInfo, optionParameter.Default);
            }
            else
            {
                SetArgumentValue(result, propertyInfo, token);
            }
        }

        private static void SetValueParameters<T>(T result, PropertyInfo propertyInfo, IEnumerable<Token> tokens)
        {
            var valueParameter = propertyInfo.Get<Attributes.ValueParameterAttribute>();
            if (valueParameter == null)
            {
                return;
            }

            var token = tokens.Where(t => t.Type == TokenType.Value)
                              .FirstOrDefault(t => t.Index == valueParameter.Index);
            if (token == null)
            {
                SetDefaultValue(result, propertyInfo, valueParameter.Default);
            }
            else
            {
                SetArgumentValue(result, propertyInfo, token);
            }
        }

        private static void SetDefaultValue<T>(T result, PropertyInfo propertyInfo, object defaultValue)
        {
            // A null Default on a string property becomes an empty string; for other types Default
            // is assigned as-is and must fit the property type.
            if (defaultValue == null && propertyInfo.PropertyType == typeof(string))
            {
                defaultValue = string.Empty;
            }

            propertyInfo.SetValue(result, defaultValue, null);
        }

        private static void SetArgumentValue<T>(T result, PropertyInfo propertyInfo, Token token)
        {
            object value = token.Value;
            // Primitive types are converted, while strings and other non-primitive types receive
            // the token value unchanged. A bool property becomes true whenever its switch is
            // present, e.g. /v gives true and absence falls back to Default.
            if (propertyInfo.PropertyType.IsPrimitive)
            {
                value = propertyInfo.PropertyType == typeof(bool)
                            ? (object)true
                            : ChangeType(propertyInfo.PropertyType, token.Value);
            }

            propertyInfo.SetValue(result, value, null);
        }

        private static object ChangeType(Type propertyType, object value)
        {
            // Finds the public static generic ChangeType on ObjectExtensions and closes it over
            // the property type, e.g. ChangeType<int> for an int property.
            var genericChangeTypeMethod = typeof(Galtarix.Transformation.Shared.Extensions.ObjectExtensions)
                .GetMethod("ChangeType", BindingFlags.Public | BindingFlags.Static);
            genericChangeTypeMethod = genericChangeTypeMethod.MakeGenericMethod(propertyType);
            return genericChangeTypeMethod.Invoke(null, new[] { value });
        }
    }
}
