/*
 * Drives one native text-analysis session through P/Invoke. The constructor opens the session,
 * PrepareText loads a text, and the result methods copy the engine's structs into managed objects
 * before handing the native memory back. Every status-returning call goes through Check, which
 * turns a nonzero status into an InvalidOperationException with the session's last error text.
 * Dispose closes the session once.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

namespace Belnera
{
    /// <summary>
    /// One session of the native Salience engine: prepare a text, then read its named entities and its sentiment.
    /// The native results arrive in the um* structs and are copied into managed objects.
    /// </summary>
    public unsafe class Salience : IDisposable
    {
        private const string EngineLibrary = "SalienceEngine";
        /// <summary>
        /// Option ids sent through salience_set_option.
        /// </summary>
        private const int OptionTextThreshold = 1;
        private const int OptionFailOnLongSentences = 2;

        /// <summary>
        /// Zero until salience_open succeeds and again after Dispose, which uses zero to mean
        /// closed.
        /// </summary>
        private IntPtr _session;
        /// <summary>
        /// Cached copies of the options: they read 0 and false until set here, whatever the engine
        /// uses by default.
        /// </summary>
        private int _textThreshold;
        private bool _failOnLongSentences;

        public Salience(string licensePath, SalienceStartup startup)
        {
            // acLogPath is an unmanaged ANSI copy that must outlive the call, so it is freed in
            // the finally block below; nStartupLog is 1 only when a log path is given.
            var nativeStartup = new umSalienceStartup
            {
                acError = string.Empty,
                nStartupLog = string.IsNullOrEmpty(startup.sLogPath) ? 0 : 1,
                acLogPath = Marshal.StringToHGlobalAnsi(startup.sLogPath ?? string.Empty),
                acDataDirectory = startup.sDataDirectory,
                acUserDirectory = startup.sUserDirectory,
                nMode = (Int32)startup.nMode
            };
            try
            {
                // No session exists yet, so the error comes from the struct's acError, not from
                // salience_last_error.
                if (salience_open(licensePath, ref nativeStartup, out _session) != 0)
                {
                    throw new InvalidOperationException("Salience could not start: " + nativeStartup.acError);
                }
            }
            finally
            {
                // Runs whether salience_open succeeded or the exception above was thrown.
                Marshal.FreeHGlobal(nativeStartup.acLogPath);
            }
        }

        /// <summary>
        /// Whether the engine fails on a text with overlong sentences.
        /// </summary>
        public bool FailOnLongSentences
        {
            get { return _failOnLongSentences; }
            set
            {
                // SetOption runs before the field is set, so a failing call throws and leaves the
                // cached value unchanged.
                SetOption(OptionFailOnLongSentences, value ? 1 : 0);
                _failOnLongSentences = value;
            }
        }

        public int TextThreshold
        {
            get { return _textThreshold; }
            set
            {
                SetOption(OptionTextThreshold, value);
                _textThreshold = value;
            }
        }

        public void PrepareText(string text)
        {
            Check(salience_prepare_text(_session, text));
        }

        /// <summary>
        /// The named entities of the prepared text; an empty model name takes the engine's default.
        /// </summary>
        public IList<SalienceEntity> GetNamedEntities(string model)
        {
            umSalienceEntityList list;
            // Unlike the text, the model name goes with the default ANSI marshaling.
            Check(salience_get_named_entities(_session, model, out list));
            try
            {
                var entities = new List<SalienceEntity>();
                for (int i = 0; i < list.nLength; i++)
                {
                    // Pointer arithmetic advances by the size of umSalienceEntity, so that
                    // struct's layout must match the native one.
                    umSalienceEntity* entity = list.pEntities + i;
                    var managed = new SalienceEntity
                    {
                        sNormalizedForm = Text(entity->acNormalizedForm),
                        sType = Text(entity->acType),
                        sLabel = Text(entity->acLabel),
                        fSentimentScore = entity->fSentimentScore
                    };
                    for (int m = 0; m < entity->oMentions.nLength; m++)
                    {
                        umSalienceMention* mention = entity->oMentions.pMentions + m;
                        managed.Mentions.Add(new SalienceMention
                        {
                            Phrase = new SaliencePhrase
                            {
                                sText = Text(mention->oPhrase.acText),
                                nChar = mention->oPhrase.nChar,
                                nCharLength = mention->oPhrase.nCharLength
                            },
                            nType = mention->nType,
                            fScore = mention->fScore
                        });
                    }
                    entities.Add(managed);
                }
                return entities;
            }
            finally
            {
                // Runs even if copying throws; Text has already copied every string, so no managed
                // object keeps a native pointer.
                salience_free_named_entities(_session, ref list);
            }
        }

        /// <summary>
        /// The sentiment of the whole document: of the prepared text when useExistingText is set, else of the
        /// text given.
        /// </summary>
        public SalienceSentiment GetDocumentSentiment(bool useExistingText, string text)
        {
            umSalienceSentimentResult result;
            Check(salience_get_document_sentiment(_session, useExistingText ? 1 : 0, text, out result));
            try
            {
                // The score is copied before the finally block frees the native result.
                return new SalienceSentiment { fScore = result.fScore };
            }
            finally
            {
                salience_free_document_sentiment(_session, ref result);
            }
        }

        public void Dispose()
        {
            // A second Dispose finds a zero handle and does nothing.
            if (_session != IntPtr.Zero)
            {
                salience_close(_session);
                _session = IntPtr.Zero;
            }
        }

        private void SetOption(int option, int value)
        {
            var nativeOption = new umSalienceOption { nOption = option, nValue = value };
            Check(salience_set_option(_session, ref nativeOption));
        }

        private void Check(int status)
        {
            if (status != 0)
            {
                // Text returns null for a null pointer, and the message then ends after the
                // prefix.
                throw new InvalidOperationException("Salience error: " + Text(salience_last_error(_session)));
            }
        }

        /// <summary>
        /// The engine's text is UTF-8.
        /// </summary>
        private static string Text(IntPtr text)
        {
            if (text == IntPtr.Zero)
            {
                return null;
            }
            byte* bytes = (byte*)text;
            int length = 0;
            // Scans for the terminating zero byte: bytes 0x41 0x42 0x00 give length 2 and decode
            // as "AB".
            while (bytes[length] != 0)
            {
                length++;
            }
            return Encoding.UTF8.GetString(bytes, length);
        }

        /// <summary>
        /// Cdecl means the caller clears the arguments off the stack, which the native exports
        /// need.
        /// </summary>
        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern int salience_open(string licensePath, ref umSalienceStartup startup, out IntPtr session);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern void salience_close(IntPtr session);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern IntPtr salience_last_error(IntPtr session);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern int salience_set_option(IntPtr session, ref umSalienceOption option);

        /// <summary>
        /// LPUTF8Str sends the text as UTF-8, matching what Text decodes on the way back.
        /// </summary>
        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern int salience_prepare_text(IntPtr session, [MarshalAs(UnmanagedType.LPUTF8Str)] string text);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern int salience_get_named_entities(IntPtr session, string model, out umSalienceEntityList entities);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern void salience_free_named_entities(IntPtr session, ref umSalienceEntityList entities);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern int salience_get_document_sentiment(IntPtr session, int useExistingText, [MarshalAs(UnmanagedType.LPUTF8Str)] string text, out umSalienceSentimentResult result);

        [DllImport(EngineLibrary, CallingConvention = CallingConvention.Cdecl)]
        private static extern void salience_free_document_sentiment(IntPtr session, ref umSalienceSentimentResult result);
    }
}
