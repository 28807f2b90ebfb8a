/*
 * Makes sure a directory exists, creating it together with any missing parent folders; returns
 * true on success, and logs a creation failure at error level under the given function name before
 * returning false.
 */
using System;
using System.IO;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples
{
    internal class PathChecker
    {

        public static bool AssertDirectoryExists(Action<LogLevels, string, string> logFunc, 
            string sPathname,
            string sFunctionname)
        {
            if (Directory.Exists(sPathname))
                return true;

            try
            {
                Directory.CreateDirectory(sPathname);
            }
            catch (Exception e)
            {
                logFunc(LogLevels.logERROR, sFunctionname, e.Message);
                return false;
            }

            return true;
        }
    }
}
