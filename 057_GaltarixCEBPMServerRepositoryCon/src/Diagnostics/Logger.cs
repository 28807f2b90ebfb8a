using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;

using Galtarix.TA.Logging;

namespace Galtarix.CEBPM.Server.Repository.Connector.Diagnostics
{
   /// <summary>
   /// Provides logging methods.
   /// </summary>
   public class Logger : LoggerBase
   {
      #region Public Methods

      /// <summary>
      /// Creates a logger for the TransConfig trace source.
      /// </summary>
      public static new Logger GetTransConfLogger()
      {
          // Hides LoggerBase's method of the same name. Each call returns a new Logger for the
          // "TransConfig" trace source, and the private constructor makes this the only way to get
          // one.
          return new Logger(TraceLogSources.GetSource("TransConfig"));
      }
      #endregion

      #region Lifecycle Mgmt

      /// <summary>
      /// Initializes a new instance of the <see cref="Logger"/> class.
      /// </summary>
      /// <param name="trace">Instance of <see cref="TraceSource"/>, presumably from <see cref="TraceLogSources.GetSource"/>.</param>
      [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "1")]
      private Logger(TraceSource trace) : base(trace)
      {
      }

      #endregion
   }
}

namespace Galtarix.CEBPM.Server.Repository.Connector.Diagnostics
{
   /// <summary>
   /// Event ids of the connector's trace entries.
   /// </summary>
   internal enum Events
   {
      EntryExit = 1
   }
}
