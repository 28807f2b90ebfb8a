/*
 * Reads name=value pairs from the bootstrapper's command line and applies them in three ways. It
 * can report whether blocking conditions should be skipped. It copies values into engine variables
 * that already exist. It also hands each pair to the optional-package handling. Every public
 * method re-runs the same lazy parse of the stored argument array, so each pass sees the same
 * pairs in argument order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Bootstrapper.Ux.Converter;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class CommandLineParser
    {
        private readonly string[] _commandLineArgs;
        private readonly ILogger _logger;

        public CommandLineParser(string[] commandLineArgs, ILogger logger)
        {
            _commandLineArgs = commandLineArgs;
            _logger = logger;
        }

        public bool IgnoreAllBlockingConditions()
        {
            // The name match ignores case; if "nochecks" appears more than once, only the first
            // occurrence is used.
            var ignoreAllChecksParameter = GetParameters().FirstOrDefault(p => p.Name.Equals("nochecks", StringComparison.InvariantCultureIgnoreCase));
            if (ignoreAllChecksParameter != null)
            {
                var optionalPackageBoolValue = BoolValueConverter.IsTrueValue(ignoreAllChecksParameter.Value);
                // IsTrueValue returns a nullable result, so both null (unrecognised text) and
                // false keep the checks active.
                if (optionalPackageBoolValue != null && optionalPackageBoolValue == true)
                {
                    _logger.Log(LogLevel.Standard, "Commandline parameter 'nochecks' is set: any blocking conditions will be ignored.");
                    return true;
                }
            }

            return false;
        }

        private IEnumerable<CommandParameter> GetParameters()
        {
            foreach (var commandLineArg in _commandLineArgs)
            {
                // Splits at the first '=' only, so "a=b=c" gives name "a" and value "b=c".
                // RemoveEmptyEntries drops an empty side, so "=x", "x=" and arguments without '='
                // give one piece and are skipped.
                var parameterSplit = commandLineArg.Split(new[] { '=' }, 2, StringSplitOptions.RemoveEmptyEntries);
                if (parameterSplit.Length >= 2)
                {
                    yield return new CommandParameter(parameterSplit[0], parameterSplit[1]);
                }
            }
        }

        public void SetBurnEngineVariables(IEngine engine)
        {
            foreach (var parameter in GetParameters())
            {
                long longValue;
                // A numeric variable wins when the value parses as long, e.g. "Port=80" sets 80. A
                // non-numeric value falls through to the string check, and names unknown to the
                // engine are ignored.
                if (engine.HasNumericVariable(parameter.Name) && long.TryParse(parameter.Value, out longValue))
                {
                    engine.SetNumericVariable(parameter.Name, longValue);
                }
                else if (engine.HasStringVariable(parameter.Name))
                {
                    engine.SetStringVariable(parameter.Name, parameter.Value);
                }
            }
        }

        public void ConfigureOptionalPackages(IEngine engine, Manifest.Manifest manifest)
        {
            foreach (var parameter in GetParameters())
            {
                // Every parsed pair is passed on, recognised or not, together with the manifest's
                // package options.
                OptionalPackagesHandling.SetOptionalPackagesForInstallationFromCommandLine(parameter, manifest.PackageOptions, _logger, engine);
            }
        }
    }

    public class CommandParameter
    {
        public CommandParameter(string name, string value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }
        public string Value { get; set; }
    }
}
