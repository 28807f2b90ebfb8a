namespace Galtarix.QUANODOR.Shared
{
    using System;
    using System.Collections.Generic;
    using System.Text;

    /// <summary>
    /// Turns command-line arguments into a key/value dictionary, accepting "/key=value", "/key
    /// value" and "key=value"; a "/key" with no following value is stored with a null value.
    /// </summary>
    public static class CommandLineParser
    {
        public const string SupportedFormats = "/key=value, /key value, key=value";

        /// <summary>
        /// Returns null for null args and an empty dictionary for an empty array. Keys keep their
        /// leading "/" only in the "/key value" form; "/key=value" keeps it as part of splitted[0]
        /// too. Example: {"/a", "x", "b:2", "/c"} gives {"/a":"x", "b":"2", "/c":null}. Duplicate
        /// keys, a bare value with no open key, or more than one delimiter all throw.
        /// </summary>
        public static Dictionary<string, string> Parse(string[] args, bool convertKeyToLowerCase, string subfieldDelimiters = ":=")
        {
            if (args == null)
            {
                return null;
            }

            // Every char in subfieldDelimiters is a separator on its own, so with the default ":="
            // both "a:1" and "a=1" split in two, and a value holding ":" or "=" such as a path
            // "c:\x" in "/p=c:\x" splits into three parts and is rejected.
            var delimiters = subfieldDelimiters.ToCharArray();
            var parsedArguments = new Dictionary<string, string>();
            string tempKeyFromLastRun = null;

            for (var i = 0; i < args.Length; i++)
            {
                var curArg = args[i];

                // An empty argument splits into one empty part and, with no open key, is rejected
                // as a value without a key.
                var splitted = curArg.Split(delimiters);

                if (splitted.Length == 1)
                {
                    if (curArg.StartsWith("/"))
                    {
                        if (tempKeyFromLastRun != null)
                        {
                            // Case "abc /dfg /hij"
                            // We already had a key without a value -> "abc" + No value
                            // => Add Key(abc) Value(null)
                            AddKeyValueToDictionary(tempKeyFromLastRun, null, parsedArguments, args);
                        }

                        // a new key starts, which still seems to not have a value
                        // "abc /dfg /hij ..."
                        //            ^
                        tempKeyFromLastRun = convertKeyToLowerCase ? curArg.ToLower() : curArg;
                    }
                    else if (tempKeyFromLastRun != null)
                    {
                        // [Format]
                        //     /key value
                        // We already had a Key "abc"
                        // Now we find the value: "xyz"
                        // => Add Key(abc) Value(xyz)
                        AddKeyValueToDictionary(tempKeyFromLastRun, curArg, parsedArguments, args);
                        // Clearing the open key makes the next bare word a value without an owner,
                        // so "/a x y" throws on "y".
                        tempKeyFromLastRun = null;
                    }
                    else
                    {
                        // #1
                        // [Unsupported format]
                        // Argument does not start with "/" and there is no open Key the could own this value
                        throw new Exception(string.Format(Shared_lng.FailParseCommandLineMissingKeyArgument, curArg, GetCommandLineFromArguments(args), SupportedFormats));
                    }
                }
                else if (splitted.Length == 2)
                {
                    // A pending "/key" must be flushed before a key=value pair, otherwise the next
                    // bare value would be assigned to the older key.
                    if (tempKeyFromLastRun != null)
                    {
                        // Case "/abc /dfg:555"
                        // We already had a key without a value -> "abc" + No value
                        // => Add Key(abc) Value(null)
                        AddKeyValueToDictionary(tempKeyFromLastRun, null, parsedArguments, args);
                        // Lowercasing is applied to the key before the duplicate check, so "/A"
                        // and "/a" collide when convertKeyToLowerCase is true.
                        tempKeyFromLastRun = null;
                    }

                    // [Format]
                    //     key=value
                    // or  /key=value
                    var key = convertKeyToLowerCase ? splitted[0].ToLower() : splitted[0];
                    AddKeyValueToDictionary(key, splitted[1], parsedArguments, args); // valid in general form
                }
                else
                {
                    // #2
                    // [Unsupported format]
                    // Argument contains too many subfield delimiters
                    throw new Exception(string.Format(Shared_lng.FailParseCommandLineArgumentWrongDelimiterCount, curArg, GetCommandLineFromArguments(args)));
                }
            }

            // Handle the option that the very last option has no value.
            // e.g. for debugging (=i.e. in this case a valid setting)
            if (tempKeyFromLastRun != null)
            {
                // Only a "/key" left open by the last argument reaches here, and it is stored with
                // a null value.
                AddKeyValueToDictionary(tempKeyFromLastRun, null, parsedArguments, args);
            }

            return parsedArguments;
        }

        private static void AddKeyValueToDictionary(string key, string value, IDictionary<string, string> parsedArguments, string[] args)
        {
            // Duplicates throw rather than overwrite, so a repeated key is never silently replaced
            // by its later value.
            if (parsedArguments.ContainsKey(key))
            {
                throw new Exception(string.Format(Shared_lng.MultipleDefinitionFromArgumentInCommandLine, key, GetCommandLineFromArguments(args)));
            }

            parsedArguments.Add(key, value);
        }

        /// <summary>
        /// Reverse of the method Environment.GetCommandLineArgs(), which gets the arguments as an array of strings
        /// </summary>
        public static string GetCommandLineFromArguments(string[] args)
        {
            // Returns null for null input and an empty string for an empty array.
            if (args == null)
            {
                return null;
            }

            StringBuilder sb = new StringBuilder();
            foreach (string arg in args)
            {
                // Arguments are joined with single spaces and are not re-quoted, so an argument
                // containing spaces does not round-trip.
                sb.Append(arg + " ");
            }

            if (sb.Length > 0)
            {
                sb.Remove(sb.Length - 1, 1); // Remove last space
            }

            return sb.ToString();
        }
    }
}
