/*
 * Checks the shared command-line parser and the role check. Keys come back in lower case, and a
 * value follows either "=" or the next argument. Repeated keys, keyless values and a doubled
 * separator throw, and a group that does not exist is refused.
 */
using System;
using System.Collections.Generic;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class CommandLineAndRoleTests
    {
        [Fact]
        public void ServiceArgumentsParsedInEachForm()
        {
            // "/I" takes the next argument "Main" as its value, "/t" stands alone, and
            // "loglevel=DEBUG" is keyed without a slash.
            Dictionary<string, string> parsed = CommandLineParser.Parse(new[] { "/I", "Main", "/Port=22001", "/t", "loglevel=DEBUG" }, true, "=");

            Assert.Equal("Main", parsed["/i"]);
            Assert.Equal("22001", parsed["/port"]);
            Assert.Null(parsed["/t"]);
            Assert.Equal("DEBUG", parsed["loglevel"]);
        }

        [Fact]
        public void RepeatedOrKeylessArgumentsAreRefused()
        {
            // "/t" and "/T" count as the same key once lower-cased.
            Assert.Throws<Exception>(() => CommandLineParser.Parse(new[] { "/t", "/T" }, true));
            Assert.Throws<Exception>(() => CommandLineParser.Parse(new[] { "Main" }, true));
            // Two separators in one argument are refused, not split at the first one.
            Assert.Throws<Exception>(() => CommandLineParser.Parse(new[] { "/p=1=2" }, true, "="));
        }

        [Fact]
        public void CallerOutsideTheAdministratorsGroupIsRefused()
        {
            WindowsRole.SetAppDomainPrincipalPolicy();
            Assert.Throws<Exception>(() => WindowsRole.CheckPrincipalPermission("NoSuchQuanodorAdministrators"));
        }
    }
}
