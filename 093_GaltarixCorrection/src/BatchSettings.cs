/*
 * Loads five correction options from a registry section under a caller-given root when
 * constructed, exposes them as read-write properties, and writes them back only when Save is
 * called. Booleans are kept in the registry as integer strings and turned into bool through
 * Convert.ToInt32, so each stored value must parse as an integer. The IsKC10OrGreater flag comes
 * only from the constructor argument and is never read from or written to the registry. A separate
 * helper builds, creates and caches a per-user folder path under local application data.
 */
using System;
using Galtarix.Transformation.Shared.Registry;

namespace Galtarix.Correction
{
    public class BatchSettings
    {
        /// <summary>
        /// Appended directly to the root passed in, so a root of X gives the path X\Correction; a
        /// root that already ends in a backslash yields a doubled separator.
        /// </summary>
        private const string REG_SECTION = @"\Correction";

        private const string REGKEY_CONFIRMBATCHCLOSING =			"ConfirmBatchClosing";
        private const string REGKEY_OPENNEXTBATCHAUTOMATICALLY =	"AutoOpenNextBatch";
        private const string REGKEY_POLLTOOPENBATCH =				"PollToOpenBatch";
        private const string REGKEY_POLLINTERVALL =					"PollIntervall";
        private const string REGKEY_OPENSUSPENDEDBATCHES =			"OpenSuspended";

        /// <summary>
        /// Each default is passed to the registry read as Convert.ToInt32(...).ToString(), so true
        /// becomes "1" and false "0", the same form Save writes.
        /// </summary>
        private const bool DEFAULT_CONFIRMBATCHCLOSING =			true;
        private const bool DEFAULT_OPENNEXTBATCHAUTOMATICALLY =		true;
        private const bool DEFAULT_POLLTOOPENBATCH =				false;
        private const int DEFAULT_POLLINTERVALL =				    60;
        private const bool DEFAULT_OPENSUSPENDEDBATCHES =		    false;

        private bool m_bConfirmBatchClosing;
        private bool m_bOpenNextBatchAutomatically;
        private bool m_bPollToOpenBatch;
        private int m_PollIntervall;
        private bool m_bOpenSuspendedBatches;
        private bool m_bKC10OrGreater;

        private readonly string _registryPath;

        /// <summary>
        /// All values are read once, here; later changes in the registry are not seen until a new
        /// instance is built.
        /// </summary>
        public BatchSettings(string sRegRoot, bool bKC10OrGreater = true)
        {
            _registryPath = sRegRoot + REG_SECTION;

            // The returned value is parsed to an int and then to bool, so any nonzero integer
            // gives true, while a non-numeric value makes Convert.ToInt32 throw a FormatException.
            m_bConfirmBatchClosing =			Convert.ToBoolean( Convert.ToInt32( RegistryAccessor.Instance.GetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_CONFIRMBATCHCLOSING,			Convert.ToInt32(DEFAULT_CONFIRMBATCHCLOSING).ToString()          ) ) );
            m_bOpenNextBatchAutomatically =		Convert.ToBoolean( Convert.ToInt32( RegistryAccessor.Instance.GetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_OPENNEXTBATCHAUTOMATICALLY,	Convert.ToInt32(DEFAULT_OPENNEXTBATCHAUTOMATICALLY).ToString()   ) ) );
            m_bPollToOpenBatch =				Convert.ToBoolean( Convert.ToInt32( RegistryAccessor.Instance.GetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_POLLTOOPENBATCH,				Convert.ToInt32(DEFAULT_POLLTOOPENBATCH).ToString()              ) ) );
            // The interval is taken as stored, with no range check, so zero or negative values
            // pass through.
            m_PollIntervall =					Convert.ToInt32(     RegistryAccessor.Instance.GetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_POLLINTERVALL,					Convert.ToInt32(DEFAULT_POLLINTERVALL).ToString()                ) );
            m_bOpenSuspendedBatches =			Convert.ToBoolean( Convert.ToInt32( RegistryAccessor.Instance.GetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_OPENSUSPENDEDBATCHES,			Convert.ToInt32(DEFAULT_OPENSUSPENDEDBATCHES).ToString()         ) ) );
            m_bKC10OrGreater =								bKC10OrGreater;
        }

        /// <summary>
        /// Writes the five current property values in the same integer-string form the constructor
        /// parses, so a saved instance reloads with equal values.
        /// </summary>
        public void Save()
        {
            RegistryAccessor.Instance.SetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_CONFIRMBATCHCLOSING,				Convert.ToInt32(m_bConfirmBatchClosing).ToString()          );
            RegistryAccessor.Instance.SetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_OPENNEXTBATCHAUTOMATICALLY,		Convert.ToInt32(m_bOpenNextBatchAutomatically).ToString()   );
            RegistryAccessor.Instance.SetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_POLLTOOPENBATCH,					Convert.ToInt32(m_bPollToOpenBatch).ToString()              );
            RegistryAccessor.Instance.SetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_POLLINTERVALL,					Convert.ToInt32(m_PollIntervall).ToString()                 );
            RegistryAccessor.Instance.SetValue( eRegistryRoot.LOCAL_MACHINE, _registryPath, REGKEY_OPENSUSPENDEDBATCHES,			Convert.ToInt32(m_bOpenSuspendedBatches).ToString()         );
        }

        public bool ConfirmBatchClosing		{ get { return m_bConfirmBatchClosing;		}  set { m_bConfirmBatchClosing = value;		} }
        public bool OpenNextBatchAutomatically	{ get { return m_bOpenNextBatchAutomatically;	}  set { m_bOpenNextBatchAutomatically = value;	} }
        public bool PollToOpenBatch				{ get { return m_bPollToOpenBatch;				}  set { m_bPollToOpenBatch = value;				} }
        public int  PollIntervall				{ get { return m_PollIntervall;					}  set { m_PollIntervall = value;				    } }
        public bool OpenSuspendedBatches		{ get { return m_bOpenSuspendedBatches;			}  set { m_bOpenSuspendedBatches = value;		} }
        /// <summary>
        /// Read-only: set only by the constructor argument, which defaults to true.
        /// </summary>
        public bool IsKC10OrGreater				{ get { return m_bKC10OrGreater;		        }}

        private string m_UserSettingsPath = null;
        /// <summary>
        /// Only the first call's sPrivateFolder matters: the combined path is cached, so later
        /// calls with another folder name still return the first path. Directory.CreateDirectory
        /// does nothing if the folder already exists, so the first call is safe to repeat across
        /// runs.
        /// </summary>
        public string UserSettingsPath(string sPrivateFolder)
        {
            if (m_UserSettingsPath != null)
                return m_UserSettingsPath;

            m_UserSettingsPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData);
            m_UserSettingsPath = System.IO.Path.Combine(m_UserSettingsPath, sPrivateFolder);
            System.IO.Directory.CreateDirectory(m_UserSettingsPath);
            return m_UserSettingsPath;
        }
    }
}
