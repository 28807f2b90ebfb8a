/*
 * Loads an encryption key string for the reporting client from a config2.xml file and caches it on
 * a process-wide singleton; it also reads per-application target URLs from targets.xml in the same
 * configuration folder. The first call to EncryptAndReturnEncryptionKey takes the mutex and tries
 * candidate files in turn. ReadXmlFile parses one file and UnprotectData turns its k1 element into
 * plain text; WriteXmlFile and ProtectData then write the key back, protected with Windows DPAPI
 * at machine scope. The static _myLock guards the singleton, the folder setter and the URL cache.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using Galtarix.Reporting.Integration.Internal;

namespace Galtarix.Reporting.Integration
{
    internal class Config
    {
        /// <summary>
        /// Holds the plain-text key once loaded; an empty value means not yet loaded, which is what
        /// triggers a load.
        /// </summary>
        private string _k1 = String.Empty;

        static Config()
        {
            _instance = null;
            _myLock = "lockConfig";

            // Created once per process, and held by EncryptAndReturnEncryptionKey across the whole
            // read, unprotect and rewrite of config2.xml.
            mu = new GlobalMutex("RepConfig", false);

            _configFolder = Environment.GetFolderPath( Environment.SpecialFolder.CommonApplicationData ) + "\\Galtarix\\Reporting\\Client\\Configuration";
            // Despite the name this stores a directory: the folder of whichever assembly is the
            // caller when the static constructor runs.
            LoggerConfigFile = Path.GetDirectoryName(Assembly.GetCallingAssembly().Location);
        }

        private Config()  {}
        private static Config _instance;
        private static string _myLock; // dummy object to lock on

        public static Config Instance
        {
            get
            {
                // The instance is created inside the lock, so concurrent first callers all receive
                // the same instance.
                lock ( _myLock )
                {
                    if ( _instance == null )
                    {
                        _instance = new Config();
                    }
                }
                return _instance;
            }
        }

        #region USED BY TESTS
        /// <summary>
        /// Points later key loads and targets.xml reads at another folder; a key already held in
        /// _k1 stays until ResetKey clears it.
        /// </summary>
        internal static void SetConfigFolder(string folder)
        {
            lock ( _myLock )
            {
                _configFolder = folder;
            }
        }
        #endregion USED BY TESTS

        /// <summary>
        /// Returns the key as plain text and does not encrypt it. Loading happens only while _k1 is
        /// empty, that is on the first call and after ResetKey. If a load fails, its exception
        /// escapes after the mutex is released and _k1 stays empty, so the next call tries again.
        /// </summary>
        public string EncryptAndReturnEncryptionKey()
        {
            if ( String.IsNullOrEmpty( _k1 ) )
            {
                mu.WaitOne();
                try
                {
                    InitializePrivateKeys();
                }
                finally
                {
                    // The mutex is released even if InitializePrivateKeys throws.
                    mu.ReleaseMutex();
                }
            }
            return _k1;
        }

        #region USED BY TESTS
        internal void ResetKey()
        {
            _k1 = string.Empty;
        }
        #endregion USED BY TESTS

        public static string LoggerConfigFile { get; set; }

        /// <summary>
        /// Tries three config2.xml locations in order: the configuration folder, then the folder of
        /// the executing assembly, then that of the calling assembly; the first file that yields a
        /// key wins. The key is then written, protected, to the configuration folder, so a key
        /// found only beside an assembly is copied there and is found first next time. With no key,
        /// the error is logged here and again in the catch, then rethrown.
        /// </summary>
        private void InitializePrivateKeys()
        {
            try {
                const string config2 = "\\config2.xml";

                string config2Path = _configFolder + config2;

                var readFiles = new List<String>();
                readFiles.Add( config2Path );
                readFiles.Add(
                    Path.GetDirectoryName( ( new Uri( Assembly.GetExecutingAssembly().CodeBase ) ).LocalPath )
                         + config2 );
                readFiles.Add(
                    Path.GetDirectoryName( ( new Uri( Assembly.GetCallingAssembly().CodeBase ) ).LocalPath )
                            + config2 );

                bool isInitalized = false;
                foreach ( var readFile in readFiles )
                {
                    Reporting.Logger.LogDebug( GetType(), string.Format( "reading {0}", readFile ) );
                    string key;
                    isInitalized = ReadXmlFile( readFile, out key );
                    if ( isInitalized )
                    {
                        _k1 = key;
                        break;
                    }
                }

                if ( isInitalized )
                {
                    if ( !Directory.Exists( _configFolder ) )
                    {
                        Directory.CreateDirectory( _configFolder );
                    }

                    // WriteXmlFile logs and swallows its own errors, so a failed copy does not
                    // stop the key from being returned.
                    WriteXmlFile( config2Path, _k1 );
                }
                else
                {
                    Reporting.Logger.LogError( GetType(), "Could not initialize encryption keys" );
                    throw new ReportingException(
                         "Cannot store the Reporting data. Check that config2.xml exists with the encryption key." );
                }
            }
            catch ( Exception ex )
            {
               Reporting.Logger.LogError( GetType(), string.Format( "Cannot load internal config: {0}", ex.Message ) );
               throw;
            }
        }

        /// <summary>
        /// Returns true only when the file opens, parses, has exactly one k1 element and
        /// UnprotectData succeeds. Any exception turns into false, including a missing file or a
        /// FormatException from bad base64, which UnprotectData does not catch;
        /// InitializePrivateKeys then moves on to the next candidate. Example: a file with two k1
        /// elements gives false even if both are valid.
        /// </summary>
        private bool ReadXmlFile( string file, out string vdata )
        {
            bool result = false;
            bool needRewrite = false;
            bool needSaveSettings = false;
            vdata = string.Empty;

            try
            {
                using ( var fs = new FileStream( file, FileMode.Open, FileAccess.Read, FileShare.Read ) )
                {
                    var xmldoc = new System.Xml.XmlDocument { XmlResolver = null };
                    xmldoc.Load( fs );
                    System.Xml.XmlNodeList nodes = xmldoc.GetElementsByTagName( "k1" );
                    if ( nodes.Count == 1 )
                    {
                        result = UnprotectData( nodes[0], out vdata, out needRewrite );
                    }
                    fs.Close();
                }
                // needRewrite carries the encrypted flag from UnprotectData, so a plain key is
                // rewritten encrypted; needSaveSettings is never set.
                if( result && ( !needRewrite | needSaveSettings ) )
                {
                    // Rewrite must happen after fileStream is closed.
                    if( !Directory.Exists( _configFolder ) )
                    {
                        Directory.CreateDirectory( _configFolder );
                    }
                    WriteXmlFile( file, vdata );
                }
            }
            catch ( Exception )
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Overwrites the file with a config2 root holding an empty environment element and a k1
        /// element whose encrypted attribute is true and whose text is the protected key in base64.
        /// This is the layout ReadXmlFile expects back. Errors are logged but not rethrown, so
        /// callers cannot tell whether the write happened.
        /// </summary>
        private void WriteXmlFile( string file, string vdata )
        {
           try
           {
               using ( System.Xml.XmlTextWriter wr = new System.Xml.XmlTextWriter( file, System.Text.Encoding.UTF8 ) )
               {
                   string encr = "";
                   ProtectData( vdata, out encr );

                   wr.Formatting = System.Xml.Formatting.Indented;

                   wr.WriteStartDocument( false );
                   wr.WriteStartElement( "config2" );

                   wr.WriteStartElement( "environment" );
                   wr.WriteEndElement();

                   wr.WriteStartElement( "k1" );
                   wr.WriteAttributeString( "encrypted", "true" );
                   wr.WriteValue( encr );
                   wr.WriteEndElement();

                   wr.Flush();
                   wr.Close();
               }
           }
           catch ( Exception ex )
           {
               Reporting.Logger.LogError( GetType(), string.Format( "File couldn't be write: {0}", ex.Message ) );
           }
        }

        /// <summary>
        /// Protects the ASCII bytes of the key with DPAPI at LocalMachine scope, so any account on
        /// the same machine can unprotect it but another machine cannot. The entropy bytes must
        /// match those used in UnprotectData, and characters outside ASCII become '?' and do not
        /// round-trip.
        /// </summary>
        private bool ProtectData( string sData, out string encr )
        {
            bool result;
            try
            {
                byte[] entropy = { 0, 0, 0, 0, 0, 0, 0, 0 };
                byte[] data = System.Text.Encoding.ASCII.GetBytes( sData );
                byte[] protectedData = System.Security.Cryptography.ProtectedData.Protect( data, entropy,
                                                                                            System.Security
                                                                                                  .Cryptography
                                                                                                  .DataProtectionScope
                                                                                                  .LocalMachine );
                encr = Convert.ToBase64String( protectedData );
                result = true;
            }
            catch ( System.Security.Cryptography.CryptographicException ex )
            {
                Reporting.Logger.LogError( GetType(), string.Format( "Data was not encrypted: {0}", ex.Message ) );
                encr = "";
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Decrypt the data using ProtectedData.Unprotect()
        /// </summary>
        /// <param name="n">xml node with protected data</param>
        /// <param name="sResult">out parameter to return value</param>
        /// <param name="isEncrypted">out parameter to return value</param>
        /// <returns>result value</returns>
        private bool UnprotectData( System.Xml.XmlNode n, out string sResult, out bool isEncrypted )
        {
            bool result = false;
            isEncrypted = false;
            try
            {
                try
                {
                    // A missing encrypted attribute throws when read and is treated as not
                    // encrypted, as is any value other than the exact text true.
                    isEncrypted = n.Attributes["encrypted"].InnerText == "true";
                }
                catch ( Exception )
                {
                    // default is not encrypted
                }

                // The text is base64 in both cases: for an unencrypted key the decoded bytes are
                // the key itself, read as ASCII. Data protected on another machine makes Unprotect
                // throw CryptographicException, which yields false and an empty result.
                byte[] protectedData = System.Convert.FromBase64String( n.InnerText );
                byte[] data = null;
                if( isEncrypted )
                {
                    byte[] entropy = { 0, 0, 0, 0, 0, 0, 0, 0 };
                    data = System.Security.Cryptography.ProtectedData.Unprotect( protectedData, entropy,
                                                                                  System.Security.Cryptography
                                                                                        .DataProtectionScope
                                                                                        .LocalMachine );
                }
                else
                {
                    data = protectedData;
                }
                var enc = new System.Text.ASCIIEncoding();
                sResult = enc.GetString( data );
                result = true;
            }
            catch ( System.Security.Cryptography.CryptographicException ex )
            {
                Reporting.Logger.LogError( GetType(), string.Format( "Data was not decrypted: {0}", ex.Message ) );
                sResult = "";
            }
            return result;
        }

        private static GlobalMutex mu;

        /**
           New applications should have this pointing to new folder.
           Config reader will read config from old working and if succesfull it will
           copy file to new location. No need to modify old applications.
           */
        private static string _configFolder;

        /// <summary>
        /// Builds a fresh name on each call from the process name, the local time and the process
        /// id, as ProcessName_yyyy-MM-dd_HH-mm-ss_pid_.log under the common application data
        /// folder. It ignores _configFolder and does not create the folder.
        /// </summary>
        internal static string GetLogFilePath()
        {
            DateTime currTime = DateTime.Now;
            string logFolder = Environment.GetFolderPath( Environment.SpecialFolder.CommonApplicationData );
            string path = logFolder + "\\Galtarix\\Reporting\\Client\\Log\\" + Process.GetCurrentProcess().ProcessName +"_" + String.Format( "{0:0000}-{1:00}-{2:00}_{3:00}-{4:00}-{5:00}_",
                                                currTime.Year, currTime.Month, currTime.Day, currTime.Hour, currTime.Minute, currTime.Second )
                   + Process.GetCurrentProcess().Id.ToString() + "_.log";
            return path;
        }

        public String AppId { get; set; }

        /// <summary>
        /// Caches target URLs per application id and is never pruned; it is read and written only
        /// under _myLock.
        /// </summary>
        private static readonly Dictionary<string, ApplicationWsaUrls> _appUrls = new Dictionary<string, ApplicationWsaUrls>();

        /// <summary>
        /// The WSA URLs registered for an application in targets.xml of the configuration folder,
        /// as &lt;targets&gt;&lt;target appId="..."&gt;url&lt;/target&gt;&lt;/targets&gt;; an empty
        /// list when there are none. The file is read again once the last read is five seconds old.
        /// </summary>
        internal static IList<string> GetTargetUrls( string appId )
        {
            // A null id is looked up as the empty string. XmlElement.GetAttribute returns an empty
            // string for a missing attribute, so target elements without appId match that id.
            appId = appId ?? string.Empty;
            lock ( _myLock )
            {
                ApplicationWsaUrls urls;
                if ( !_appUrls.TryGetValue( appId, out urls ) )
                {
                    urls = new ApplicationWsaUrls { AppId = appId };
                    _appUrls[appId] = urls;
                }
                DateTime now = DateTime.Now;
                if ( urls.NeedToReload( now ) )
                {
                    // The list is cleared before the file is read, so a missing file leaves it
                    // empty. A malformed file throws here with the list already cleared and
                    // LastReadTime unchanged, so the next call reads the file again.
                    urls.TargetUrls.Clear();
                    string file = _configFolder + "\\targets.xml";
                    if ( File.Exists( file ) )
                    {
                        var xmldoc = new System.Xml.XmlDocument { XmlResolver = null };
                        using ( var fs = new FileStream( file, FileMode.Open, FileAccess.Read, FileShare.Read ) )
                        {
                            xmldoc.Load( fs );
                        }
                        foreach ( System.Xml.XmlElement target in xmldoc.GetElementsByTagName( "target" ) )
                        {
                            // Entries whose text is blank after trimming are skipped; each URL is
                            // stored trimmed, and duplicates are kept.
                            if ( target.GetAttribute( "appId" ) == appId && target.InnerText.Trim().Length > 0 )
                            {
                                urls.TargetUrls.Add( target.InnerText.Trim() );
                            }
                        }
                    }
                    urls.LastReadTime = now;
                }
                // Returns a copy so callers cannot change the cached list outside the lock.
                return new List<string>( urls.TargetUrls );
            }
        }
    }
}
