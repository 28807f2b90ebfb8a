/*
 * Lists the severity levels a log entry can take, from Info through Fatal, plus Undefined.
 */
using Galtarix.QUANODOR.Global;
using log4net.Config;
using log4net.Repository.Hierarchy;
using System.Diagnostics;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Log entry level
    /// </summary>
    public enum LogLevel
    {
        Info,

        Debug,

        Warn,

        Error,

        Fatal,

        Undefined
    }
}
