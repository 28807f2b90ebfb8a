/*
 * Turns a dictionary of command-line switches and their values into a ConfigSettings object for
 * the self-hosted run. Parse walks every entry, matches the switch name without regard to case,
 * and writes the value into a top-level setting or into the nested statistics settings. Parsing
 * stops and returns null as soon as /? or an unknown switch is reached; in both cases the help
 * text is printed first. Values that fail int, bool, TimeSpan, DateTime or enum parsing throw out
 * of Parse instead of producing null.
 */
namespace Galtarix.QUANODOR.Service {
  using System;
  using System.Collections.Generic;
  using ConfigInterface;
  using Global;
  using Server;
  using Shared;
  using Shared.Statistics;

  /// <summary>
  ///   This class parses the command line parameters and sets the corresponding
  ///   ConfigSettings. It also writes the corresponding error messages.
  /// </summary>
  public static class ParseParametersToConfigSettings {
    /// <summary>
    /// Parses the command line parameters passed to Galtarix.QUANODOR.Service.exe. Initializes the corresponding instance settings.
    /// Displays an error and the help message if any parameter is incorrect.
    /// </summary>
    /// <param name="parameters">list of all parameters.</param>
    /// <returns>instance settings object (null if any error or /? was used).</returns>
    public static ConfigSettings Parse(Dictionary<string, string> parameters) {
      // SelfHosting is always true here because this parser only serves the command-line run; the
      // statistics settings are created up front since several switches write into them. Without /ll
      // the level is Undefined: the logger takes the instance registry's.
      var configSettings = new ConfigSettings {
        SelfHosting = true,
        LogLevel = LogLevel.Undefined,
        StatisticsManagerSettings = new StatisticsManagerSettings()
      };

      // Each key is a switch such as "/p" and each value is its argument. A switch that takes no
      // argument, such as /restrictedmode, is still read only from its key.
      foreach (var parameter in parameters) {
        // Only the key is lower-cased, so "/I" and "/Instance" match here while values keep their
        // case. Whichever of /? or an unknown key comes first in enumeration ends the loop, and
        // settings applied before it are discarded.
        switch (parameter.Key.ToLower()) {
          case "/?":
            PrintParamHelp();
            // Null tells the caller to stop without starting a host, the same result as a bad
            // switch.
            return null;

          case "/i":
          case "/instance":
            configSettings.InstanceName = parameter.Value;
            break;

          case "/b":
          case "/basefolder":
            configSettings.DataRootFolder = parameter.Value;
            break;

          case "/p":
            // int.Parse throws FormatException for text such as "abc" and OverflowException for
            // values beyond the int range. Neither is caught here, so the exception reaches the
            // caller and no help is printed.
            configSettings.Port = int.Parse(parameter.Value);
            break;

          case "/ll":
          case "/loglevel":
            // The value is upper-cased first, so "/ll debug" is passed on as "DEBUG".
            var logLevelString = parameter.Value.ToUpper();
            LogLevel logLevel;
            // A value the converter rejects is dropped without a message, and LogLevel stays
            // Undefined.
            if (Shared.Converter.TryToParseStringToLogLevel(logLevelString, out logLevel)) {
              configSettings.LogLevel = logLevel;
            }

            break;

          case "/language":
            configSettings.Language = parameter.Value;
            break;

          case "/restrictedmode":
            // The value is never read; the key alone switches the run to SingleNodeMode.
            configSettings.RunningMode = RunningMode.SingleNodeMode;
            break;

          case "/groupname":
            configSettings.QuanodorGroupName = parameter.Value;
            break;

          case "/logfilepath":
            configSettings.LogFilePath = parameter.Value;
            break;

          // Command line used for connection timeout.
          case "/clienttcpbindingclosetimeoutinsecs":
            // Each of the twelve timeout switches below stores a whole number of seconds for one
            // of the three interfaces: client, configuration or streaming. Each one uses int.Parse
            // and throws on bad input in the same way as /p.
            configSettings.ClientInterfaceTcpBindingCloseTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/clienttcpbindingopentimeoutinsecs":
            configSettings.ClientInterfaceTcpBindingOpenTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/clienttcpbindingreceivetimeoutinsecs":
            configSettings.ClientInterfaceTcpBindingReceiveTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/clienttcpbindingsendtimeoutinsecs":
            configSettings.ClientInterfaceTcpBindingSendTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/configtcpbindingclosetimeoutinsecs":
            configSettings.ConfigInterfaceTcpBindingCloseTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/configtcpbindingopentimeoutinsecs":
            configSettings.ConfigInterfaceTcpBindingOpenTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/configtcpbindingreceivetimeoutinsecs":
            configSettings.ConfigInterfaceTcpBindingReceiveTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/configtcpbindingsendtimeoutinsecs":
            configSettings.ConfigInterfaceTcpBindingSendTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/streamingtcpbindingclosetimeoutinsecs":
            configSettings.StreamingInterfaceTcpBindingCloseTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/streamingtcpbindingopentimeoutinsecs":
            configSettings.StreamingInterfaceTcpBindingOpenTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/streamingtcpbindingreceivetimeoutinsecs":
            configSettings.StreamingInterfaceTcpBindingReceiveTimeoutInSecs = int.Parse(parameter.Value);
            break;

          case "/streamingtcpbindingsendtimeoutinsecs":
            configSettings.StreamingInterfaceTcpBindingSendTimeoutInSecs = int.Parse(parameter.Value);
            break;

          // Command line used for threshold.
          case "/ksmsmaximumresultcountthreshold":
            configSettings.QuanodorMaximumResultCountThreshold = int.Parse(parameter.Value);
            break;

          // Command line switches used for statistics und logging.
          case "/statisticslogdelimiter":
            configSettings.StatisticsManagerSettings.CsvDelimiter = parameter.Value;
            break;

          case "/statisticsloggingenabled":
            // bool.Parse accepts only "true" or "false", in any case and with surrounding white
            // space; "1" or "yes" throws FormatException.
            configSettings.StatisticsManagerSettings.Enabled = bool.Parse(parameter.Value);
            break;

          case "/statisticsloggingfilename":
            configSettings.StatisticsManagerSettings.Filename = parameter.Value;
            break;

          case "/statisticsloggingreportingfrequency":
            // TimeSpan.Parse reads forms such as "00:05:00" as five minutes and "1.00:00:00" as
            // one day.
            configSettings.StatisticsManagerSettings.ReportingFrequency = TimeSpan.Parse(parameter.Value);
            break;

          case "/statisticsloggingresourcesreportingfrequency":
            configSettings.StatisticsManagerSettings.ProcessResourcesTrackingTime = TimeSpan.Parse(parameter.Value);
            break;

          case "/statisticsloggingdatabasenamesfiltered":
            // Split keeps empty pieces, so "a;;b" gives three names, the middle one empty, and "a"
            // alone gives a one-entry list.
            configSettings.StatisticsManagerSettings.DatabaseNamesFilter = new List<string>(parameter.Value.Split(';'));
            break;

          case "/statisticsloggingfilteralldatabases":
            configSettings.StatisticsManagerSettings.FilterAllDatabasesStatistics = bool.Parse(parameter.Value);
            break;

          case "/statisticsloggingoperationsfiltered":
            // A value such as "X;Y" splits into two names, and each name is converted separately.
            var strOperations = parameter.Value.Split(';');
            var operations = new List<QueryInterfaceOperation>();
            foreach (string strOperation in strOperations) {
              // Names are matched ignoring case. An unknown name, or the empty piece left by a
              // trailing ';', makes Enum.Parse throw ArgumentException, so no partial list is
              // stored.
              operations.Add((QueryInterfaceOperation) Enum.Parse(typeof(QueryInterfaceOperation), strOperation, true));
            }
            configSettings.StatisticsManagerSettings.OperationsFiltered = operations;
            break;

          case "/statisticslogginglimitreportingperiod":
            configSettings.StatisticsManagerSettings.LimitReportingPeriod = bool.Parse(parameter.Value);
            break;

          case "/statisticsloggingstarttime":
            // DateTime.Parse reads the value using the current culture, so the date order it
            // expects depends on the machine's settings.
            configSettings.StatisticsManagerSettings.LoggingStartTime = DateTime.Parse(parameter.Value);
            break;

          case "/statisticsloggingendtime":
            configSettings.StatisticsManagerSettings.LoggingEndTime = DateTime.Parse(parameter.Value);
            break;

          case "/showtimingstatistics":
            configSettings.StatisticsManagerSettings.ShowTimingStatistics = bool.Parse(parameter.Value);
            break;

          case "/showiotimingstatistics":
            configSettings.StatisticsManagerSettings.ShowIoTimingStatistics = bool.Parse(parameter.Value);
            break;

          case "/showsynchtimingstatistics":
            configSettings.StatisticsManagerSettings.ShowSynchTimingStatistics = bool.Parse(parameter.Value);
            break;

          case "/logqueriesifovertimethreshold":
            // Unlike the statistics frequencies, this value goes through Parser.StringToTimeSpan
            // instead of TimeSpan.Parse.
            configSettings.LogQueriesIfOverTimeThreshold = Parser.StringToTimeSpan(parameter.Value);
            break;

          case "/logallqueries":
            configSettings.LogAllQueries = bool.Parse(parameter.Value);
            break;

          case "/t":
          // Accepted so that the test-mode switch is not rejected as unknown; its value is not
          // used here.
          case "/testmode":
            //Skip common used parameters without throwing error
            break;

          default:
            // Only the key is echoed, not the value, before the help text.
            Console.WriteLine("Incorrect parameter used: " + parameter.Key);
            PrintParamHelp();
            return null;
        }
      }

      // Settings whose switches were not given keep the values set in the initializer or the
      // ConfigSettings defaults.
      return configSettings;
    }

    /// <summary>
    /// Prints help text (parameters).
    /// </summary>
    private static void PrintParamHelp() {
      // Writes to standard output only; nothing here depends on or changes the parser's state.
      Console.WriteLine("Parameter help for Galtarix Search and Matching Server");
      Console.WriteLine(@"Galtarix.QUANODOR.Service.exe [/?] [/t] [/i <InstanceName>] [/b <path] [/p]");
      Console.WriteLine(@"");
      // Each Write/WriteLine pair prints one line, with the switch name before its description.
      Console.Write(@"/? : ");
      Console.WriteLine(@"    Shows this help.");
      Console.Write(@"/t or /testmode : ");
      Console.WriteLine(@"Runs the program in console mode instead of service mode.");
      Console.Write(@"/i or /instance : ");
      Console.WriteLine(@"Specifies the instance name, 'default' will be used if omitted.");
      Console.Write(@"/b or /basefolder : ");
      Console.WriteLine(@"Specifies the database root directory for this instance.");
      Console.Write(@"/p : ");
      Console.WriteLine(@"Specifies the port the server will listen on.");
      Console.Write(@"/ll or /loglevel : ");
      Console.WriteLine(@"Debug level: DEBUG,WARN,ERROR,INFO");
      Console.Write(@"/restrictedmode : ");
      Console.WriteLine("Service will run in restricted mode: No database version management, no synchronisation, no master, possiblity to add a node in 2 LBs");
      Console.Write(@"/groupname : ");
      Console.WriteLine(@"Name from QUANODOR Administrators group that the user must be part of in order to be allowed to administrate the Load Balancer.");
      Console.Write(@"/logfilepath : ");
      Console.WriteLine(@"Path where the log file will be saved.");
      Console.Write(@"/delay : ");
      Console.WriteLine(@"Delay time in seconds before the service get started (debug purpose).");
      Console.WriteLine(@"");
    }
  }
}
