/*
 * Static helpers that turn the manifest's package options into engine state. A command-line
 * argument named like an option's BurnVariableName sets InstallationRequestedByCommandLine and the
 * engine variable; SetRequestedStateOfConfigurablePackages gives each chained package Present or
 * Absent, preferring that command-line value over the defaults in IsPackageRequested;
 * SetBurnVariablesValueFromOptionalPackagesState marks options whose packages are already present.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using Converter;
  using Interfaces;
  using Manifest;
  using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
  using StateInfo;

  public class OptionalPackagesHandling
  {
    public static void SetRequestedStateOfConfigurablePackages(ICollection<PackageOption> packageOptions, ICollection<Package> chainedPackages, bool isBundleInstalled)
    {
      foreach (var packageOption in packageOptions)
      {
        foreach (var packageId in packageOption.PackageIds)
        {
          var package = chainedPackages.FirstOrDefault(x => x.PackageId == packageId);
          if (package != null)
          {
            var isPackageRequested = IsPackageRequested(packageOption, package.CurrentState, isBundleInstalled);
            package.UxRequestedState = isPackageRequested ? RequestState.Present : RequestState.Absent;
          }
        }
      }
    }

    /// <summary>
    /// Example: bundle installed, no command-line value, package Superseded gives true; bundle not
    /// installed and no command-line value returns InstallDefault.
    /// </summary>
    public static bool IsPackageRequested(PackageOption packageOption, PackageState currentPackageState, bool isBundleInstalled)
    {
      if (isBundleInstalled)
      {
        return packageOption.InstallationRequestedByCommandLine ?? (currentPackageState == PackageState.Present || currentPackageState == PackageState.Superseded);
      }
      else
      {
        return packageOption.InstallationRequestedByCommandLine ?? packageOption.InstallDefault;
      }
    }

    public static void SetBurnVariablesValueFromOptionalPackagesState(ICollection<PackageOption> packageOptions, ICollection<Package> chainedPackages, IEngine burnEngine)
    {
      foreach (var packageOption in packageOptions)
      {
        // Options fixed on the command line keep the value set there; for the others the variable
        // is set to 1 as soon as one listed package is currently Present, and is never set to 0
        // here.
        if (!packageOption.InstallationRequestedByCommandLine.HasValue)
        {
          foreach (var packageId in packageOption.PackageIds)
          {
            if (chainedPackages.Any(x => x.PackageId == packageId && x.CurrentState == PackageState.Present))
            {
              burnEngine.SetNumericVariable(packageOption.BurnVariableName, 1);
              break;
            }
          }
        }
      }
    }

    public static void SetOptionalPackagesForInstallationFromCommandLine(CommandParameter commandParameter, IEnumerable<PackageOption> packageOptions, ILogger logger = null, IEngine burnEngine = null)
    {
      // Matches option names case-insensitively; a parameter matching no option changes nothing.
      foreach (var packageOption in packageOptions.Where(p => commandParameter.Name.Equals(p.BurnVariableName, StringComparison.InvariantCultureIgnoreCase)))
      {
        // When IsTrueValue returns null, the command-line request stays unset, so
        // IsPackageRequested falls back to the defaults, while the engine variable still gets 0.
        var result = BoolValueConverter.IsTrueValue(commandParameter.Value);
        packageOption.InstallationRequestedByCommandLine = result;
        if (logger != null)
        {
          logger.Log(LogLevel.Standard, string.Format("Commandline parameter configuring package '{0}' sets the package to required = '{1}'.", packageOption.BurnVariableName, packageOption.InstallationRequestedByCommandLine));
        }

        if (burnEngine != null)
        {
          burnEngine.SetNumericVariable(packageOption.BurnVariableName, result.HasValue && result.Value ? 1 : 0);
        }
      }
    }
  }
}
