/*
 * Hosts an NLP engine behind a communication channel and ties the process's lifetime to a parent
 * process. Run starts a thread that waits for one client, then loops: it reads a JSON request,
 * dispatches it through ProcessMessage to the engine, and writes a JSON response back. An
 * exception in that loop gets an error response where one can be sent and ends the process with
 * exit code 1. The parent is watched through its Exited event and through a timer that polls it;
 * either route ends the process with code 4. A Terminate request disposes the engine and exits
 * with code 0.
 */
using System;
using System.Diagnostics;
using System.Threading;
using Galtarix.NLP.Interface;
using Galtarix.NLP.Interface.Diagnostics;
using Newtonsoft.Json;

namespace Galtarix.NLP.Salience.Server
{
    public class NlpServer : INlpServer
    {
        private static readonly Logger Logger = Logger.GetCurrentAssemblyLogger();
        /// <summary>
        /// Static, so every NlpServer instance shares these; each constructor call overwrites them,
        /// and the static SendErrorResponse reads _communicationChannel.
        /// </summary>
        private static IEngine _engine;
        private static ICommunicationChannel _communicationChannel;
        /// <summary>
        /// Looked up in the constructor; ParentProcessExited and Terminate both dispose it.
        /// </summary>
        private Process _parentProcess;
        /// <summary>
        /// Stays null until Run creates it, which is why the shutdown paths dispose it with ?.
        /// </summary>
        private Timer _timer;

        /// <summary>
        /// Throws ArgumentNullException for a null engine or channel; if the parent process cannot
        /// be looked up, the process exits with code 4 before the constructor returns.
        /// </summary>
        public NlpServer(int parentProcessId, IEngine engine, ICommunicationChannel communicationChannel)
        {
            _engine = engine ?? throw new ArgumentNullException(nameof(engine));
            _communicationChannel = communicationChannel ?? throw new ArgumentNullException(nameof(communicationChannel));

            HookUpExitEventToParentProcess(parentProcessId);
        }

        /// <summary>
        /// Returns at once. The request loop runs on a new foreground thread, which keeps the
        /// process alive until Environment.Exit. The timer's zero due time runs the first parent
        /// check immediately, then once every 60 seconds.
        /// </summary>
        public void Run()
        {
            var thread = new Thread(ServerThread);

            thread.Start();

            _timer = new Timer(CheckParentProcessStillAlive, null, TimeSpan.Zero, TimeSpan.FromSeconds(60));
        }

        /// <summary>
        /// Serves a single client: WaitForConnection is called once, and the loop has no break, so
        /// it ends only through Environment.Exit or an exception leaving a catch block.
        /// </summary>
        private void ServerThread(object placeholder)
        {
            using (_communicationChannel)
            {
                _communicationChannel.WaitForConnection();

                while (true)
                {
                    try
                    {
                        var rawRequest = _communicationChannel.ReadRequest();
                        var nlpRequest = JsonConvert.DeserializeObject<NlpRequest>(rawRequest);

                        // JsonConvert returns null for the JSON literal null; such a request gets
                        // no response, and the loop goes on to read the next one.
                        if (nlpRequest != null)
                        {
                            Logger.LogVerbose($"Got request of type {nlpRequest.RequestType}");

                            // Engine failures for entity and sentiment requests come back as Error
                            // responses rather than exceptions, so the loop keeps serving.
                            var response = ProcessMessage(nlpRequest);
                            var rawResponse = JsonConvert.SerializeObject(response);

                            _communicationChannel.SendResponse(rawResponse);
                        }
                    }
                    catch (System.IO.IOException e)
                    {
                        // If the pipe itself failed, this send can throw again; that failure is
                        // logged and the process still exits.
                        Logger.LogError("I/O Exception: " + e.Message);
                        try
                        {
                            SendErrorResponse(e.Message);
                        }
                        catch (Exception sendException)
                        {
                            Logger.LogError("Unable to send error response: " + sendException.Message);
                        }
                        // Exit code 1 marks a failed request loop, unlike 4 for a lost parent and
                        // 0 for Terminate.
                        Environment.Exit(1);
                    }
                    catch (Exception e)
                    {
                        // Here the client gets the message first; the exception, its stack trace
                        // and its inner chain are logged afterwards.
                        SendErrorResponse(e.Message);
                        Logger.LogError("Exception: " + e.Message);
                        Logger.LogVerbose("Stacktrace: " + e.StackTrace);
                        LogInnerException(e.InnerException);
                        Environment.Exit(1);
                    }
                }
            }
        }

        private static void SendErrorResponse(string message)
        {
            // The message gets a prefix, so an exception whose message is "Pipe is broken."
            // reaches the client as "Exception: Pipe is broken.".
            var errorDetails = new ErrorResponse { ErrorDescription = "Exception: " + message };

            var response = new NlpResponse { ResponseType = ResponseType.Error, Response = errorDetails };
            var rawResponse = JsonConvert.SerializeObject(response);

            _communicationChannel.SendResponse(rawResponse);
        }

        /// <summary>
        /// Recurses down the InnerException chain, logging each level's message and stack trace,
        /// and stops at the first null.
        /// </summary>
        private static void LogInnerException(Exception innerException)
        {
            if (innerException == null)
            {
                return;
            }

            Logger.LogError("Inner exception: " + innerException.Message);
            Logger.LogVerbose("Stacktrace: " + innerException.StackTrace);

            LogInnerException(innerException.InnerException);
        }

        /// <summary>
        /// Answers engine failures and unknown request types with Error responses instead of
        /// throwing; Terminate never returns, because it ends the process.
        /// </summary>
        public NlpResponse ProcessMessage(NlpRequest nlpRequest)
        {
            object result;
            ResponseType responseType;

            switch (nlpRequest.RequestType)
            {
                case NlpRequestType.ExtractEntities:
                    try
                    {
                        // The payload is passed to the engine as text via ToString, and the
                        // engine's result becomes the Response object.
                        result = _engine.ExtractNamedEntities(nlpRequest.Request.ToString());
                        responseType = ResponseType.Entities;
                    }
                    catch (Exception e)
                    {
                        Logger.LogError($"ExtractEntities failed due to exception: {e.Message} ");
                        responseType = ResponseType.Error;
                        result = new ErrorResponse { ErrorDescription = $"Error while extracting entities: {e.Message}" };
                    }
                    return new NlpResponse { ResponseType = responseType, Response = result };
                case NlpRequestType.GetTextSentiment:
                    try
                    {
                        result = _engine.GetTextSentiment(nlpRequest.Request.ToString());
                        responseType = ResponseType.Sentiment;
                    }
                    catch (Exception e)
                    {
                        Logger.LogError($"ExtractSentiment failed due to exception: {e.Message} ");
                        responseType = ResponseType.Error;
                        result = new ErrorResponse { ErrorDescription = $"Error while requesting sentiment: {e.Message}" };
                    }
                    return new NlpResponse { ResponseType = responseType, Response = result };
                case NlpRequestType.Terminate:
                    Logger.LogInfo("Received request to terminate.");
                    // The engine is disposed inside a logged activity. Then the parent's Exited
                    // handler and the timer are released before exit code 0, so a parent exit
                    // during shutdown cannot start the code-4 path.
                    using (Logger.StartNewActivity("Disposing Salience engine"))
                    {
                        _engine.Dispose();
                    }
                    DisposeParentProcess();
                    _timer?.Dispose();
                    Environment.Exit(0);
                    break;
                default:
                    Logger.LogWarning($"Received unimplemented request type: {nlpRequest.RequestType}");
                    // This reply carries only the Error type, with no ErrorResponse payload.
                    return new NlpResponse { ResponseType = ResponseType.Error };
            }
            throw new Exception("Unknown error in server.");
        }

        private void DisposeParentProcess()
        {
            // The handler is removed before disposal so that ParentProcessExited cannot be raised
            // again for this process.
            _parentProcess.Exited -= ParentProcessExited;
            _parentProcess?.Dispose();
        }

        /// <summary>
        /// EnableRaisingEvents must be true for Exited to fire. The HasExited check that follows
        /// covers a parent that had already ended by the time the handler was attached.
        /// </summary>
        private void HookUpExitEventToParentProcess(int parentProcessId)
        {
            try
            {
                _parentProcess = Process.GetProcessById(parentProcessId);
            }
            catch (Exception e)
            {
                Logger.LogError("Unable to access parent process: " + e.Message);
                Environment.Exit(4);
            }

            _parentProcess.EnableRaisingEvents = true;
            _parentProcess.Exited += ParentProcessExited;

            if (_parentProcess.HasExited)
            {
                ParentProcessExited(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Single exit point for the Exited event, the constructor's check and the timer's poll.
        /// Each route ends with exit code 4.
        /// </summary>
        private void ParentProcessExited(object sender, EventArgs e)
        {
            Logger.LogInfo("Parent process exited");
            DisposeParentProcess();
            _timer?.Dispose();
            Environment.Exit(4);
        }

        /// <summary>
        /// Timer callback backing up the Exited event: it routes to the same handler, so both give
        /// the same shutdown and exit code.
        /// </summary>
        private void CheckParentProcessStillAlive(object state)
        {
            if (_parentProcess.HasExited)
            {
                Logger.LogVerbose("Parent process timed out, no event triggered!");
                ParentProcessExited(this, EventArgs.Empty);
            }
        }
    }
}
