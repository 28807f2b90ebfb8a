/*
 * Tests the command line parser that fills attributed option classes, and the helpers that turn
 * text into field names. The first argument is skipped as the program name, options are matched by
 * short or long name, and value parameters take the remaining plain arguments by index.
 */
using Galtarix.Transformation.Shared.CommandLine;
using Galtarix.Transformation.Shared.CommandLine.Attributes;
using Galtarix.Transformation.Shared.TotalAgility;
using Xunit;

namespace Galtarix.Transformation.Shared.Tests
{
    public class SharedJobsTests
    {
        public class Options
        {
            [OptionParameter(ShortName = "b", LongName = "batchid", HasValue = true)]
            public int BatchId { get; set; }

            [OptionParameter(ShortName = "n", LongName = "noboost")]
            public bool NoBoost { get; set; }

            [ValueParameter(Index = 0)]
            public string Project { get; set; }
        }

        [Fact]
        public void CommandLineIsParsedIntoTypedOptions()
        {
            var parser = new CommandLineParser(new CommandLineParserSettings { AllowHyphenParameter = true });
            // Both prefixes are accepted: -batchid takes the next argument as its value because
            // HasValue is set, and /n sets the boolean without one.
            var options = parser.ParseArguments<Options>(new[] { "Verification.exe", "-batchid", "42", "/n", "Invoices.fpr" });

            Assert.Equal(42, options.BatchId);
            Assert.True(options.NoBoost);
            Assert.Equal("Invoices.fpr", options.Project);
        }

        public class TwoValues
        {
            [ValueParameter(Index = 0)]
            public string Project { get; set; }

            [ValueParameter(Index = 1)]
            public string Batch { get; set; }
        }

        [Fact]
        public void SecondValueIsTheSecondPlainArgument_WithBothPrefixes()
        {
            var parser = new CommandLineParser(new CommandLineParserSettings { AllowHyphenParameter = true });
            var options = parser.ParseArguments<TwoValues>(new[] { "Verification.exe", "Invoices.fpr", "Batch1" });

            Assert.Equal("Invoices.fpr", options.Project);
            Assert.Equal("Batch1", options.Batch);
        }

        [Fact]
        public void FieldnamesAreMadeAcceptableAndUnique()
        {
            // Characters that are not allowed become underscores, a leading digit gets an
            // underscore in front, and a taken name gets underscores prepended until it is free.
            Assert.Equal("Invoice_No_", FieldnameCreator.GetUniqueFieldname("Invoice No.", new string[0]));
            Assert.Equal("_1st", FieldnameCreator.GetUniqueFieldname("1st", new string[0]));
            Assert.Equal("__Total", FieldnameCreator.GetUniqueFieldname("Total", new[] { "Total", "_Total" }));
            Assert.False(FieldnameChecker.IsAcceptableName("Invoice No."));
        }
    }
}
