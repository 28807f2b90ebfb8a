using System;
using System.Diagnostics;
using System.IO;
using System.IO.Pipes;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Galtarix.NLP.Salience.Process.Tests
{
    /// <summary>
    /// The NLP process (008) started as its parent would start it: parent id, pipe name, language; requests sent
    /// through its pipe as JSON and its answers read. The language data folder that the engine factory looks
    /// for lies under the working folder (Mono's Common Program Files folder is empty).
    /// </summary>
    public class ProcessTests : IDisposable
    {
        private readonly string _workFolder = Path.Combine(Path.GetTempPath(), "galtarix-nlp-" + Guid.NewGuid().ToString("N"));
        private readonly string _pipeName = "galtarix-nlp-" + Guid.NewGuid().ToString("N");

        public ProcessTests()
        {
            Directory.CreateDirectory(Path.Combine(_workFolder, "Galtarix", "Salience6.4", "en"));
        }

        public void Dispose()
        {
            Directory.Delete(_workFolder, true);
        }

        [Fact]
        public void AnswersRequestsThroughItsPipeWithTheEnginesLicenceRefusalAndEndsOnTerminate()
        {
            using (var process = Start(System.Diagnostics.Process.GetCurrentProcess().Id.ToString(), _pipeName, "en"))
            using (var pipe = Connect())
            {
                var reader = ResponseReader(pipe);

                // The engine's licence check stays in force: no licence is valid here, so the engine is not started
                // and each request is answered with the reason.
                Send(pipe, "{\"RequestType\":\"ExtractEntities\",\"Request\":\"Anna Berg met the board in Oslo.\"}");
                JToken entities = Receive(reader);
                Assert.Equal(2, (int)entities["ResponseType"]);
                Assert.Contains("licence", (string)entities["Response"]["ErrorDescription"]);

                // A request type that the server does not know is answered with an error, and serving goes on.
                Send(pipe, "{\"RequestType\":7}");
                JToken unknown = Receive(reader);
                Assert.Equal(2, (int)unknown["ResponseType"]);
                Assert.Equal(JTokenType.Null, unknown["Response"].Type);

                Send(pipe, "{\"RequestType\":\"Terminate\"}");
                Assert.Equal(0, Ended(process));
            }
        }

        [Fact]
        public void AnswersAMalformedRequestWithItsErrorAndEnds()
        {
            using (var process = Start(System.Diagnostics.Process.GetCurrentProcess().Id.ToString(), _pipeName, "en"))
            using (var pipe = Connect())
            {
                Send(pipe, "{\"RequestType\": ExtractEntities}");
                JToken error = Receive(ResponseReader(pipe));

                Assert.Equal(2, (int)error["ResponseType"]);
                Assert.StartsWith("Exception: Unexpected character", (string)error["Response"]["ErrorDescription"]);
                Assert.Equal(1, Ended(process));
            }
        }

        [Fact]
        public void WithoutTheLanguageDataEveryRequestIsAnsweredWithTheReason()
        {
            using (var process = Start(System.Diagnostics.Process.GetCurrentProcess().Id.ToString(), _pipeName, "de"))
            using (var pipe = Connect())
            {
                Send(pipe, "{\"RequestType\":\"GetTextSentiment\",\"Request\":\"Gut.\"}");
                JToken error = Receive(ResponseReader(pipe));

                Assert.Equal(2, (int)error["ResponseType"]);
                Assert.Equal("Error while requesting sentiment: Salience language support for \"German\" not found!", (string)error["Response"]["ErrorDescription"]);
                process.Kill();
            }
        }

        [Fact]
        public void EndsWhenItsParentEnds()
        {
            using (var parent = System.Diagnostics.Process.Start(new ProcessStartInfo("sleep", "2") { UseShellExecute = false }))
            using (var process = Start(parent.Id.ToString(), _pipeName, "en"))
            {
                Assert.Equal(4, Ended(process));
            }
        }

        [Fact]
        public void RefusesTooFewArgumentsAndAParentIdThatIsNoNumber()
        {
            using (var tooFew = Start("1", _pipeName))
            using (var noNumber = Start("parent", _pipeName, "en"))
            {
                Assert.Equal(5, Ended(tooFew));
                Assert.Equal(6, Ended(noNumber));
            }
        }

        private System.Diagnostics.Process Start(params string[] arguments)
        {
            string program = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Galtarix.NLP.Salience.Process.exe");
            var startInfo = new ProcessStartInfo("mono", "\"" + program + "\" " + string.Join(" ", arguments))
            {
                UseShellExecute = false,
                WorkingDirectory = _workFolder
            };
            return System.Diagnostics.Process.Start(startInfo);
        }

        private NamedPipeClientStream Connect()
        {
            var pipe = new NamedPipeClientStream(".", _pipeName, PipeDirection.InOut);
            pipe.Connect(30000);
            return pipe;
        }

        private static void Send(Stream pipe, string request)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(request);
            pipe.Write(bytes, 0, bytes.Length);
            pipe.Flush();
        }

        /// <summary>
        /// Each answer is one JSON text; on Mono's byte-stream pipe it ends where its JSON ends.
        /// </summary>
        private static JsonTextReader ResponseReader(Stream pipe)
        {
            return new JsonTextReader(new StreamReader(pipe, Encoding.UTF8, false, 1024, true)) { SupportMultipleContent = true };
        }

        private static JToken Receive(JsonReader reader)
        {
            Assert.True(reader.Read(), "no answer");
            return JToken.ReadFrom(reader);
        }

        private static int Ended(System.Diagnostics.Process process)
        {
            Assert.True(process.WaitForExit(30000), "the process did not end");
            return process.ExitCode;
        }
    }
}
