using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration
{
    using System.Collections.Generic;
    using System.Linq;

    using Microsoft.Data.SqlClient;

    using Common.Utils;

    using Internal;
    using Internal.AzureTransport;

    using co;

    using DTO;
    using System.Xml.Schema;

    /// <summary>
    ///  Receive messages from a message queue
    /// </summary>
    public abstract class Receiver
    {
        static bool _manualStop = false;

        /// <summary>
        /// Used as the SQL command timeout. Both subclasses overwrite it with the value given to
        /// their constructor.
        /// </summary>
        protected int CMD_TIMEOUT_SECS = 300;

        protected Receiver() {}

        /// <summary>
        /// Factory for WSA receiver without tenant details
        /// </summary>
        /// <param name="url">URL address of the WSA service</param>
        /// <param name="configFolder">Path to the configuration directory</param>
        /// <param name="commandTimeoutInSeconds">The command timeout value in seconds.</param>
        /// <returns>Receiver instance</returns>
        /// <exception cref="ArgumentNullException"><paramref name="url"/> must not be null or empty.</exception>
        public static Receiver CreateWsaReceiver(string url, string configFolder, int commandTimeoutInSeconds)
        {
            if (string.IsNullOrEmpty(url)) throw new ArgumentNullException(nameof(url));
            Config.SetConfigFolder(configFolder);
            return new OnPremiseReceiver(url, commandTimeoutInSeconds);
        }

        /// <summary>
        /// Factory for ACS environment receiver with initial tenant details.
        /// </summary>
        /// <param name="tenantCode">Tenant code. Used to identify tenant, which messages must be read.</param>
        /// <param name="environmentName">ACS environment name. Used to identify tenant, which messages must be read.</param>
        /// <param name="commandTimeoutInSeconds">The command timeout value in seconds.</param>
        /// <returns>Receiver instance</returns>
        /// <exception cref="ArgumentNullException"><paramref name="tenantCode"/> must not be null or empty, configuration call failed.</exception>
        public static Receiver CreateTAEnvReceiver(string tenantCode, string environmentName,
            int commandTimeoutInSeconds)
        {
            // The tenant is looked up before the tenant code is checked, so an empty code still
            // reaches GetTenant.
            var tenantInfo = TenantInformation.GetTenant(tenantCode, environmentName);
            if (string.IsNullOrEmpty(tenantCode) || tenantInfo == null)
                throw new ArgumentNullException(nameof(tenantCode),
                    "Invalid tenant code or missing configuration for the tenant.");

            return new TAEnvReceiver(tenantInfo, commandTimeoutInSeconds);
        }

        /// <summary>
        /// Factory method decides WSA or TA environment receiver. Kept for backward compatibility
        /// </summary>
        /// <returns></returns>
        public static Receiver CreateReceiver(string url, string tenantCode, string environmentName, string configFolder,
            int commandTimeoutInSeconds)
        {
            // Chooses the transport from the environment flag; the parameters for the other
            // transport are ignored.
            if (TenantInformation.IsTAEnvironment == false)
                return CreateWsaReceiver(url, configFolder, commandTimeoutInSeconds);
            return CreateTAEnvReceiver(tenantCode, environmentName, commandTimeoutInSeconds);
        }

        public static void Cleanup(string tenantCode, string environmentName)
        {
            if (!string.IsNullOrEmpty(tenantCode) && TenantInformation.IsTAEnvironment)
            {
                TenantInformation.GetTenant(tenantCode, environmentName);
            }
        }

        /// <summary>
        /// Receives up to `maxEntries` data messages from the message queue. 
        /// </summary>
        /// <param name="maxEntries">The maximum number of messages to read</param>
        /// <param name="receivedData">messages read from messages queue storage or database.</param>
        /// <param name="receivedCorrelations">Strings that identify the messages, to be used in 
        /// <see cref="ConfirmMessages"/></param>
        /// <param name="failedCorrelations">messages which failed to deserialize, which to be used in 
        /// <see cref="ConfirmMessages"/></param>
        /// <returns><c>true</c>, if messages were extracted from the message queue, or <c>false</c> otherwise</returns>
        /// <remarks>
        /// This function may read from the queue all or some messages, mark messages (e.g. to avoid processing
        /// the same message more than once), read message fields (like compression mode).
        /// This function shoud not modify data in the queue nor delete messages from the queue.
        /// Correlation strings provided in <see cref="ConfirmMessages"/> should be in-sync
        /// with <paramref name="receivedCorrelations"/> and <paramref name="failedCorrelations"/>.
        /// Number of items in <paramref name="receivedCorrelations"/> is expected to be equal or greater
        /// than the number of supplied <paramref name="receivedData"/> messages. 
        /// </remarks>
        /// <see cref="ConfirmMessages"/>
        public abstract bool ReceiveBulkData(int maxEntries,
                                   out List<object> receivedData,
                                   out List<string> receivedCorrelations,
                                   out List<string> failedCorrelations);

        /// <summary>
        /// Copy of <see cref="ReceiveBulkData(int,out System.Collections.Generic.List{object},out System.Collections.Generic.List{string},out System.Collections.Generic.List{string})"/> but only unpacks wrappers.
        /// Does NOT extract messages.
        /// </summary>
        /// <param name="maxEntries"></param>
        /// <param name="receivedData"></param>
        /// <param name="receivedCorrelations"></param>
        /// <returns></returns>
        /// <remarks>
        /// This function expected to be used by KpiV2 to split bulk receive stage into
        ///  two - receive/unpack and de-serialize. The consumer of this function MUST
        ///  deserialize data itself. Alternativly this function may be used as intermediate
        ///  step to convert ASC messages to WSA ones.
        /// </remarks>
        public abstract bool ReceiveBulkDataUnpaked(int maxEntries,
                                   out List<Tuple<string, byte[], bool, string, int>> receivedData,
                                   out List<string> receivedCorrelations);
            

        /// <summary>
        /// Confirms messages identified by <paramref name="correlations" /> based on the <paramref name="action" /> instructions.
        /// </summary>
        /// <param name="correlations">Strings identifying messages to be confirmed, like the one returned by
        ///  <see cref="ReceiveBulkData"/></param>.
        /// <param name="action">What to do with the identified messages</param>
        /// <returns><c>true</c> if the messages were confirmed/rejected/scheduled/whatever successfully, 
        /// <c>false</c> otherwise</returns>
        public abstract bool ConfirmMessages(List<string> correlations, ConfirmActions action);

        /// <summary>
        /// Responsible to convert report data into object to be consumed by subsystem.  
        /// </summary>
        /// <param name="msg">Data from a message read from the queue</param>
        /// <param name="decompress">When `false` attempt deserialize data from compressed field</param>
        /// <remarks>
        /// Current implementation handles two types of messages - KCBatchAction and BatchEdit.
        /// Data protocol has ability to store both compressed as well as uncompressed data.
        /// The field hold compressed data and control is stored in the <paramref name="decompress"/> flag.
        /// Ideally the value of the argument should be taken from `is_compressed` message filed,
        ///  but at the moment of writing can not be always trusted because of uncertainty.
        ///  
        /// For compatibility reason does not throw on empty or invalid arguments and instead returns <c>null</c>.
        /// </remarks>
        /// <returns>Deserialized data. Application is responsible to do casting of the returned value</returns>
        protected virtual object ExtractReceivedData(Galtarix.Reporting.Integration.co.reportdata msg, bool decompress)
        {
            object data = null;
            byte[] input;
            // Encrypted payloads arrive in the compressed field. Only the inline XML element is
            // used when that field is null.
            if (msg.compressed != null)
            {
                string key = Config.Instance.EncryptAndReturnEncryptionKey();

                byte[] decryptedData = Encryption.Decrypt(msg.compressed, key);

                if (!decompress)
                {
                    input = decryptedData;
                } else
                {
                    input = Compression.Decompress(decryptedData);

                    // A failed decompression is only logged, and the null input goes on to
                    // Deserialize.
                    if (input == null)
                    {
                        Reporting.Logger.LogError(typeof(Receiver),
                            $"Data was decrypted but was not decompressed for message of following type: {msg.function}");
                    }
                    else
                    {
                        Reporting.Logger.LogDebug(typeof(Receiver), $"Data was successfully decompressed for message of following type: {msg.function}");
                    }
                }
            }
            else
            {
                input = XmlElementToByteArray(msg.data);
            }

            // Only these two function names produce data; any other name returns null without an
            // error.
            switch (msg.function)
            {
                case "KCBatchAction":
                    {
                        data = Deserialize(input, typeof(KcBatchAction));
                        break;
                    }
                case "BatchEdit":
                    {
                        data = Deserialize(input, typeof(BatchEdit));
                        break;
                    }
            }

            return data;
        }

        /// <summary>
        /// A new XmlSerializer is created on every call.
        /// </summary>
        static object Deserialize(byte[] array, Type type)
        {
            using (var stream = new MemoryStream(array))
            {
                var serializer = new XmlSerializer(type);
                try
                {
                    return serializer.Deserialize(stream);
                } catch (InvalidOperationException e)
                {
                    var xmlException = GetInnerXmlExceptionOrThrow(e);

                    // An error at line 1, position 1 means the data is not XML at all, for example
                    // bytes that are still compressed. No patching is tried and the XmlException
                    // itself is thrown. The TA receiver relies on that type to treat the message
                    // as corrupted.
                    if (xmlException.LineNumber == 1 && xmlException.LinePosition == 1) //malformed xml boy
                        throw xmlException;

                    // The stream passed on is the one the failed attempt consumed; the patch
                    // routine rewinds it before reading.
                    return TryDeserializeWithPatchingXml(e, stream, serializer);
                } catch (Exception e)
                {
                    Reporting.Logger.LogError(typeof(Receiver), $"Error during Deserialize: {e.Message} ");
                    throw;
                }
            }
        }

        /// <summary>
        /// Retries deserialization, each pass rewriting the bytes through an XmlPatchStream built
        /// from the last XmlException. The loop stops once a pass fails with the same message text
        /// as the first error, so a patch that makes no progress ends the loop. Then the first
        /// XmlException is thrown. Success on any pass returns the object at once.
        /// </summary>
        public static object TryDeserializeWithPatchingXml(InvalidOperationException operationException, MemoryStream stream,
            XmlSerializer serializer)
        {
            var firstError = GetInnerXmlExceptionOrThrow(operationException);
            var previousError = firstError;
            Stream sourceStream = stream;
            Stream patchStream = null;
            do
            {
                try
                {
                    // The source is rewound on every pass because the failed Deserialize call, or
                    // the previous copy, left its position at or near the end.
                    sourceStream.Seek(0, SeekOrigin.Begin);
                    patchStream = new XmlPatchStream(sourceStream, previousError);
                    // Each pass gets a fresh buffer holding the patched output, so the next pass
                    // patches the result of the previous one, not the original bytes.
                    sourceStream = new MemoryStream();
                    patchStream.CopyTo(sourceStream);
                    sourceStream.Seek(0, SeekOrigin.Begin);

                    return serializer.Deserialize(sourceStream);
                } catch (InvalidOperationException ex2)
                {
                    // Any InvalidOperationException without an inner XmlException is rethrown here
                    // and ends all patching.
                    previousError = GetInnerXmlExceptionOrThrow(ex2);
                } catch (Exception)
                {
                    throw;
                } finally
                {
                    // The patch stream is disposed on every pass, whether it succeeded or failed.
                    patchStream?.Dispose();
                }
            } while (previousError.Message != firstError.Message);

            throw (Exception)firstError ?? operationException;
        }

        /// <summary>
        /// XmlSerializer wraps parse errors in InvalidOperationException. Only that inner
        /// XmlException carries line and position, so any other failure is rethrown unchanged.
        /// </summary>
        private static XmlException GetInnerXmlExceptionOrThrow(InvalidOperationException operationException)
        {
            var e2 = operationException.InnerException as XmlException;
            if (operationException.InnerException == null || e2 == null)
                throw operationException;
            return e2;
        }

        /// <summary>
        /// The element is written as indented UTF-8, then read back as text and re-encoded. This
        /// drops any byte order mark the writer emitted.
        /// </summary>
        static byte[] XmlElementToByteArray(XmlElement elem)
        {
            using (var stream = new MemoryStream())
            {
                using (var xmlTextWriter = new XmlTextWriter(stream, Encoding.UTF8))
                {
                    xmlTextWriter.Formatting = Formatting.Indented;
                    xmlTextWriter.Indentation = 2;

                    elem.WriteTo(xmlTextWriter);
                    xmlTextWriter.Flush();
                    stream.Position = 0;

                    using (var srv = new StreamReader(stream))
                    {
                        return Encoding.UTF8.GetBytes(srv.ReadToEnd());
                    }
                }
            }
        }

        /// <summary>
        /// Called when the application wants to conclude, and wait for current read messages to be processed.
        /// </summary>
        public static void SetManualStopRequest()
        {
            // This flag is static, so it affects every receiver in the process and is never reset.
            _manualStop = true;
        }

        /// <summary>
        /// Receive messages from SOAP/WSA service.
        /// </summary>
        internal class OnPremiseReceiver : Receiver
        {
            readonly string _targetUrl;

            public OnPremiseReceiver(string url, int commandTimeoutInSeconds)
            {
                _targetUrl = url;
                CMD_TIMEOUT_SECS = commandTimeoutInSeconds;
            }

            /// <summary>
            /// NOT IMPLEMENTED by SOAP/WSA
            /// </summary>
            /// <param name="maxEntries"></param>
            /// <param name="receivedData"></param>
            /// <param name="receivedCorrelations"></param>
            /// <returns></returns>
            /// <exception cref="NotImplementedException">Unconditionally</exception>
            public override bool ReceiveBulkDataUnpaked(int maxEntries, out List<Tuple<string, byte[], bool, string, int>> receivedData,
                out List<string> receivedCorrelations)
            {
                throw new NotImplementedException("OnPremiseReceiver.ReceiveBulkDataUnpacked");
            }

            public override bool ReceiveBulkData(int maxEntries,
                out List<object> receivedData,
                out List<string> receivedCorrelations,
                out List<string> failedCorrelations)
            {
                receivedData = new List<object>();
                receivedCorrelations = new List<string>();
                failedCorrelations = new List<string>();

                var success = false;

                // Track how much progress did we made on the receive side.
                int  receiverPhase = 1;  // receiving data
                const int receiving = 1;

                WSAService wsaService = null;

                try
                {
                    // This SOAP call timeout is in milliseconds (10 minutes) and is fixed, not
                    // taken from the constructor argument.
                    wsaService = new WSAService
                    {
                        Timeout = 600000
                    };

                    // An empty URL leaves the proxy's built-in default address in place.
                    if (_targetUrl.Length > 0)
                    {
                        wsaService.Url = _targetUrl;
                    }

                    GetMessages2 getMessagesArgs = new GetMessages2
                    {
                        maxentries = maxEntries,
                        maxentriesSpecified = true
                    };

                    Reporting.Logger.LogDebug(typeof(Receiver), "WSA bulkreceive starts");
                    var response = wsaService.ReceiveMessages2(getMessagesArgs);
                    Reporting.Logger.LogDebug(typeof(Receiver), "WSA bulkreceive ends");

                    // From here on, failures are treated as post-receive and no longer throw.
                    ++receiverPhase;  // unpacked data

                    if ((response != null) && response.Corr.Any())
                    {
                        receivedCorrelations.AddRange(response.Corr);

                        if (response.Data != null)
                        {
                            int i = 0;

                            foreach (var message in response.Data)
                            {
                                try
                                {
                                    // WSA might set wrong flag value
                                    // see comments in Issue #228 
                                    var compressed = message.compressed != null && (message.compressed[0] == '\r' || message.compressed[0] == '<');

                                    receivedData.Add(ExtractReceivedData(message, compressed));
                                    i++;

                                    // Stop receiving data after specified amount of files is successfully downloaded.
                                    if (i % 100 == 0 && _manualStop)
                                    {
                                        receivedCorrelations.RemoveRange(i, receivedCorrelations.Count - i);
                                        break;
                                    }
                                } catch (Exception)
                                {
                                    // Corr and Data are assumed to be in the same order and of
                                    // equal length. A failed item still advances i, so later items
                                    // keep pairing with their own correlation.
                                    string correlation = response.Corr[i];
                                    Reporting.Logger.LogError(GetType(), $"Error during data extraction for message: {correlation}, function: {message.function}");
                                    failedCorrelations.Add(correlation);
                                    i++;
                                }
                            }
                        } else
                        {
                            Reporting.Logger.LogError(GetType(), "WSA bulkreceive got message without data");
                        }
                    }

                    success = true;
                } catch (Exception ex)
                {
                    // A failure before the response arrives is raised to the caller. A failure
                    // after that empties the lists and returns false, so nothing half-read gets
                    // confirmed.
                    if (receiverPhase == receiving)
                    {
                        throw new ReportingException(ex.Message);
                    }
                    else
                    {
                        // It is save to reset to last known stable state.
                        receivedCorrelations.Clear();
                        receivedData.Clear();
                    }
                } finally
                {
                    wsaService?.Dispose();
                }

                return success;
            }

            public override bool ConfirmMessages(List<string> correlations, ConfirmActions action)
            {
                var success = true;

                WSAService wsaService = null;

                try
                {
                    wsaService = new WSAService();

                    ConfirmInfo2 confirmInfo = new ConfirmInfo2
                    {
                        Corr = correlations.ToArray()
                    };
                    
                    // Each delay length maps to a BreakCode from 1 to 5, in increasing order of
                    // delay. Any action not listed, including reject, is sent as REJECT.
                    switch (action)
                    {
                        case ConfirmActions.Confirm:
                            confirmInfo.Action = Action.CONFIRM;
                            break;

                        case ConfirmActions.Delay0Min:
                            confirmInfo.Action = Action.DELAY;
                            confirmInfo.BreakCode = 1;
                            confirmInfo.BreakCodeSpecified = true;
                            break;

                        case ConfirmActions.Delay1Min:
                            confirmInfo.Action = Action.DELAY;
                            confirmInfo.BreakCode = 2;
                            confirmInfo.BreakCodeSpecified = true;
                            break;

                        case ConfirmActions.Delay4Min:
                            confirmInfo.Action = Action.DELAY;
                            confirmInfo.BreakCode = 3;
                            confirmInfo.BreakCodeSpecified = true;
                            break;

                        case ConfirmActions.Delay15Min:
                            confirmInfo.Action = Action.DELAY;
                            confirmInfo.BreakCode = 4;
                            confirmInfo.BreakCodeSpecified = true;
                            break;

                        case ConfirmActions.Delay1Hour:
                            confirmInfo.Action = Action.DELAY;
                            confirmInfo.BreakCode = 5;
                            confirmInfo.BreakCodeSpecified = true;
                            break;

                        default:
                            confirmInfo.Action = Action.REJECT;
                            break;
                    }

                    if (_targetUrl.Length > 0)
                    {
                        wsaService.Url = _targetUrl;
                    }

                    wsaService.ConfirmMessages2(confirmInfo);
                } catch (Exception ex)
                {
                    Reporting.Logger.LogError(GetType(), $"ConfirmMessages: {ex.Message}");
                    success = false;
                } finally
                {
                    wsaService?.Dispose();
                }

                return success;
            }
        }

        /// <summary>
        ///  Receive message from Azure storages
        /// </summary>
        internal class TAEnvReceiver : Receiver
        {
            readonly TenantInformation _tenantInfo;

            public TAEnvReceiver(TenantInformation tenantInfo, int commandTimeoutInSeconds)
            {
                _tenantInfo = tenantInfo;
                CMD_TIMEOUT_SECS = commandTimeoutInSeconds;
            }

            protected TAEnvReceiver() {}

            /*
             * Copy of ReceiveBulkUnpacked only uncapsulates message and calls 
             * caller's handler with all required fields (raw message data and is_compressed flag)
             * But does NOT extract it
             */
            public override bool ReceiveBulkDataUnpaked(int maxEntries,
                out List<Tuple<string, byte[], bool, string, int>> receivedData, out List<string> receivedCorrelations)
            {
                receivedData = new List<Tuple<string, byte[], bool, string, int>>();
                receivedCorrelations = new List<string>();

                Reporting.Logger.LogDebug(typeof(Receiver), "TA env bulkreceive starts");
                try
                {
                    using (var connection =
                        new SqlConnection(_tenantInfo.StagingConnectionString.PatchConnectionString()))
                    using (var commandReceive = new SqlCommand("sp_bulk_receive", connection)
                    { CommandType = System.Data.CommandType.StoredProcedure, CommandTimeout = CMD_TIMEOUT_SECS })
                    {
                        connection.Open();
                        // A size of -1 is passed for an Int parameter, which takes its size from
                        // the type anyway.
                        commandReceive.Parameters.Add("@NumberOfMessages", System.Data.SqlDbType.Int, -1).Value =
                            maxEntries;
                        // Local time is sent as the taken time; it has to match the clock the
                        // reschedule update uses.
                        commandReceive.Parameters.Add("@TakenTime", System.Data.SqlDbType.DateTime).Value =
                            DateTime.Now;

                        using (var reader = commandReceive.ExecuteReader())
                        {
                            try
                            {
                                if (reader.HasRows)
                                    Reporting.Logger.LogDebug(typeof(Receiver), "Fetch query returned messages for processing");
                                else
                                    Reporting.Logger.LogDebug(typeof(Receiver), "Fetch query returned 0 rows");

                                while (reader.Read())
                                {
                                    // Columns are read by position: key, payload, function name,
                                    // compression flag, then optional description and version.
                                    // NULL description becomes an empty string and NULL version
                                    // becomes 0.
                                    var index = reader.GetInt64(0);
                                    receivedCorrelations.Add(index.ToString());

                                    // Calling GetBytes with a null buffer returns the total
                                    // payload length, which is then used to size the array for the
                                    // real read.
                                    var length = reader.GetBytes(1, 0, null, 0, 0);
                                    var bytes = new byte[length];
                                    reader.GetBytes(1, 0, bytes, 0, (int)length);

                                    var functionName = reader.GetString(2);
                                    var isCompressed = reader.GetBoolean(3);

                                    var description = reader.IsDBNull(4) ? string.Empty : reader.GetString(4);
                                    var ticroVersion = reader.IsDBNull(5) ? 0 : reader.GetInt32(5);

                                    receivedData.Add(new Tuple<string, byte[], bool, string, int>(
                                        functionName, bytes, isCompressed, description, ticroVersion));
                                }
                            } catch (Exception e)
                            {
                                // A read error partway through discards everything gathered so
                                // far, so a partial batch is never returned. Errors raised before
                                // or around the reader become ReportingException.
                                Reporting.Logger.LogError(GetType(), $"ReceiveBulkDataUnpacked: {e}");
                                receivedData.Clear();
                                receivedCorrelations.Clear();
                            }
                        }
                    }
                } catch (Exception ex)
                {
                    throw new ReportingException(ex.Message);
                }

                Reporting.Logger.LogDebug(typeof(Receiver), "TA env bulkreceive ends");

                return receivedData.Count > 0;
            }

            public override bool ReceiveBulkData(int maxEntries, out List<object> outReceivedData,
                out List<string> outReceivedCorrelations, out List<string> outFailedCorrelations)
            {
                Reporting.Logger.LogDebug(typeof(Receiver), "TA env bulkreceive starts");
                // We COULD share this ugliness with methods from On premise receiver
                var receivedData = new List<object>();
                var receivedCorrelations = new List<string>();
                var failedCorrelations = new List<string>();

                try
                {
                    using (var connection =
                        new SqlConnection(_tenantInfo.StagingConnectionString.PatchConnectionString()))
                    using (var commandReceive = new SqlCommand("sp_bulk_receive", connection)
                    { CommandType = System.Data.CommandType.StoredProcedure, CommandTimeout = CMD_TIMEOUT_SECS })
                    {
                        connection.Open();
                        commandReceive.Parameters.Add("@NumberOfMessages", System.Data.SqlDbType.Int, -1)
                                      .Value = maxEntries;
                        commandReceive.Parameters.Add("@TakenTime", System.Data.SqlDbType.DateTime).Value =
                            DateTime.Now;

                        var index = 0;

                        using (var reader = commandReceive.ExecuteReader())
                        {
                            do
                            {
                                // The reader may return several result sets; each one is drained
                                // before moving to the next.
                                while (reader.Read())
                                {
                                    // The index counts every row read, including rows that later
                                    // fail, so the stop check runs on rows rather than successes.
                                    ++index;

                                    var correlation = reader.GetInt64(0);

                                    var reportData = new reportdata();

                                    var length = reader.GetBytes(1, 0, null, 0, 0);
                                    var bytes = new byte[length];
                                    reader.GetBytes(1, 0, bytes, 0, (int)length);

                                    reportData.compressed = bytes;

                                    reportData.function = reader.GetString(2);
                                    var isCompressed = reader.GetBoolean(3);

                                    var strCorr = correlation.ToString();

                                    // Data and key are appended together, and only after a
                                    // successful extraction, so both lists stay in step for good
                                    // messages.
                                    Action<reportdata, bool> receive = (message, decompress) =>
                                    {
                                        var data = ExtractReceivedData(message, decompress);
                                        receivedData.Add(data);
                                        receivedCorrelations.Add(strCorr);
                                    };

                                    Reporting.Logger.LogDebug(GetType(), $"Received message with key = '{ strCorr }', function name = '{ reportData.function }', is_compressed = '{ isCompressed }'");

                                    // Stop receiving data after specified amount of files is successfully downloaded.
                                    if (index % 100 == 0 && _manualStop)
                                    {
                                        break;
                                    }

                                    // Workaround for Galtarix one ways patching of `is_compressed` msg flag; 
                                    // use reverted value if ExtractReceivedData fails
                                    byte tries = 2; //bitmap 0000 0010 retry if deserialize failed using compressed flag
                                    while (tries > 0)
                                    {
                                        try
                                        {
                                            //RETRY HERE
                                            receive(reportData, isCompressed);

                                            // Recovered message will be passed to KPI BI pipeline. It is success,
                                            //   so print and clear tries. Bitmask would be 0000 0001
                                            if (tries == 1)
                                            {
                                                Reporting.Logger.LogWarning(GetType(),
                                                    $"Message '{ strCorr }' was successfully extracted using reverted value of compressed flag");
                                            }

                                            tries = 0;
                                        } 
                                        // Not pretty, no, but allows to flag message as corrupted while being indifferent 
                                        // to Xml*Exception    
                                        catch (System.Xml.XmlException ex)
                                        {
                                            Reporting.Logger.LogWarning(GetType(), $"Corrupted message with id {correlation} found: {ex.Message} , deleting");
                                            // There should be a way to cleanup messages that can not be deserialized
                                            receivedCorrelations.Add(strCorr);
                                            //brutal stop
                                            tries = 0;
                                        }
                                        catch (Exception ex)
                                        {
                                            if (tries == 2)
                                            {
                                                Reporting.Logger.LogWarning(GetType(), $"Error during data message extraction: { ex.Message }");
                                                Reporting.Logger.LogWarning(GetType(), $"Compressed flag was '{ isCompressed.ToString() }', trying to retry using reverted value of compressed flag. Message id = '{ strCorr }'");
                                                isCompressed = ! isCompressed;
                                            }else
                                            {
                                                Reporting.Logger.LogError(GetType(), $"Error during data extraction on message using reverted compressed flag: { ex.Message }");
                                                failedCorrelations.Add(strCorr);
                                            }
                                            tries--;
                                        }
                                    }
                                }
                            } while (reader.NextResult());
                        }
                       
                    }
                } catch (Exception ex)
                {
                    Reporting.Logger.LogError(GetType(), $"ReceiveBulkData: { ex.Message }");
                    throw new ReportingException(ex.Message);
                }
                
                outFailedCorrelations = failedCorrelations;
                outReceivedCorrelations = receivedCorrelations;
                outReceivedData = receivedData;

                Reporting.Logger.LogDebug(typeof(Receiver), "TA env bulkreceive ends");

                // True only when at least one message was extracted. Keys of corrupted messages
                // may still be returned when this is false.
                return outReceivedData.Count > 0;
            }

            public override bool ConfirmMessages(List<string> correlations, ConfirmActions action)
            {
                var success = true;

                try
                {
                    switch (action)
                    {
                        case ConfirmActions.Confirm:
                            DeleteProcessedMessages(correlations);
                            break;

                        case ConfirmActions.Delay0Min:
                            ResheduleMessages(correlations, TimeSpan.Zero);
                            break;

                        case ConfirmActions.Delay1Min:
                            ResheduleMessages(correlations, TimeSpan.FromMinutes(1));
                            break;

                        case ConfirmActions.Delay4Min:
                            ResheduleMessages(correlations, TimeSpan.FromMinutes(4));
                            break;

                        case ConfirmActions.Delay15Min:
                            ResheduleMessages(correlations, TimeSpan.FromMinutes(15));
                            break;

                        case ConfirmActions.Delay1Hour:
                            ResheduleMessages(correlations, TimeSpan.FromHours(1));
                            break;

                        // Reject and any other action delete the rows, the same as Confirm.
                        default:
                            DeleteProcessedMessages(correlations);
                            break;
                    }
                } catch (Exception ex)
                {
                    Reporting.Logger.LogError(GetType(), $"ConfirmMessages: { ex.Message }");
                    success = false;
                }

                return success;
            }

            void ResheduleMessages(List<string> correlations, TimeSpan delay)
            {
                try
                {
                    if (correlations == null)
                        throw new ArgumentNullException(nameof(correlations));
                    using (var connection = new SqlConnection(_tenantInfo.StagingConnectionString.PatchConnectionString()))
                    {
                        const string update = "update wsa_messages set taken_time = @TakenTime where message_key = @MessageKey";
                        const string reset = "update wsa_messages set taken_time = null where message_key = @MessageKey";

                        // A zero delay clears taken_time, releasing the message at once. Otherwise
                        // taken_time is moved into the future, for example 10:00 plus 15 minutes
                        // gives 10:15.
                        var isReset = delay == TimeSpan.Zero;
                        using (var updcmd = new SqlCommand(isReset ? reset : update, connection))
                        {
                            connection.Open();

                            if (!isReset) updcmd.Parameters.Add("@TakenTime", System.Data.SqlDbType.DateTime);
                            updcmd.Parameters.Add("@MessageKey", System.Data.SqlDbType.BigInt);

                            foreach (var corrStr in correlations)
                            {
                                // The time is computed per row, so rows in a long batch get
                                // slightly later values.
                                if (!isReset) updcmd.Parameters["@TakenTime"].Value = DateTime.Now + delay;
                                // Every key must parse as a long; a bad key throws, and rows
                                // already updated stay updated.
                                updcmd.Parameters["@MessageKey"].Value = long.Parse(corrStr);

                                updcmd.ExecuteNonQuery();
                            }
                        }
                    }
                } catch (Exception ex)
                {
                    Reporting.Logger.LogError(GetType(), $"ResheduleMessages: { ex.Message }");
                    throw new ReportingException("ResheduleMessages: " + ex.Message);
                }
            }

            void DeleteProcessedMessages(List<string> correlations)
            {
                try
                {
                    Reporting.Logger.LogDebug(GetType(), "Started DeleteProcessedMessages");

                    using (var connection = new SqlConnection(_tenantInfo.StagingConnectionString.PatchConnectionString()))
                    {
                        connection.Open();
                        Reporting.Logger.LogDebug(GetType(), "Deleting processed messages");
                        const string commandSqlformat = "delete from wsa_messages where message_key in (select id from {0})";
                        // Deletes run in chunks of 1000 keys. For example, 2500 keys give three
                        // commands of 1000, 1000 and 500. Earlier chunks stay deleted if a later
                        // one fails.
                        for (int i = 0; i < correlations.Count; i += 1000)
                        {
                            using (var deleteCommand = new SqlCommand(string.Format(commandSqlformat, "@deletedids"),
                                                                      connection)
                                   { CommandTimeout = CMD_TIMEOUT_SECS })
                            {
                                var parameter = deleteCommand.CreateParameter();

                                parameter.ParameterName = "@deletedids";
                                // The table-valued parameter needs the server table type LongList,
                                // with a single bigint id column matching CreateIdList.
                                parameter.TypeName = "LongList";
                                parameter.SqlDbType = System.Data.SqlDbType.Structured;
                                parameter.Direction = System.Data.ParameterDirection.Input;

                                using (var deletedIds =
                                    CreateIdList<long>(correlations.Skip(i).Take(1000).Select(long.Parse)))
                                {
                                    parameter.Value = deletedIds;
                                    deleteCommand.Parameters.Add(parameter);

                                    deleteCommand.ExecuteNonQuery();
                                }
                            }
                        }

                        Reporting.Logger.LogDebug(GetType(), "Finished DeleteProcessedMessages");
                    }
                } catch (Exception ex)
                {
                    Reporting.Logger.LogError(GetType(), $"DeleteProcessedMessages: { ex.Message }");
                    throw new ReportingException(ex.Message);
                }
            }

            /// <summary>
            /// Builds a one-column DataTable named id, typed as T, with one row per value in input
            /// order. Duplicates are kept.
            /// </summary>
            static System.Data.DataTable CreateIdList<T>(IEnumerable<T> ids)
            {
                var listTable = new System.Data.DataTable();
                listTable.Columns.Add("id", typeof(T));

                foreach (var id in ids)
                {
                    listTable.Rows.Add(id);
                }

                return listTable;
            }
        }
    }
}
