/*
 * Data contract with no logic that carries license and code strings, a LicenseInfo, a recognition
 * process count, a process ID and high-availability retry settings. Its string codes, LicenseInfo
 * and high-availability flag match those of InitSchedulerObject, and it adds the process ID and
 * recognition process count. Here LicenseInfo has a public setter, and the retry fields are named
 * HAMaxRetrySeconds and HAMilliSecondsBetweenTries.
 */
using System.ServiceModel;
using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    [DataContractAttribute]
    public class ExtractionProcessInfo
    {
        #region attributes
        [DataMemberAttribute]
        public string KnowledgeBaseLicString
        {
            get; set;
        }

        [DataMemberAttribute]
        public string ImageCode
        {
            get; set;
        }

        [DataMemberAttribute]
        public string XDocCode
        {
            get; set;
        }

        [DataMemberAttribute]
        public string ProjectCode
        {
            get; set;
        }

        [DataMemberAttribute]
        public string RecognizerCode
        {
            get; set;
        }

        [DataMemberAttribute]
        public LicenseInfo LicenseInfo
        {
            get; set;
        }

        [DataMemberAttribute]
        public int NumberOfRecognitionProcesses
        {
            get; set;
        }

        [DataMemberAttribute]
        public int ProcessID
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public bool SupportHighAvailability
        {
            get;
            set;
        }

        /// <summary>
        /// No range is enforced on either retry value; any int, including zero or a negative, is
        /// passed through unchanged.
        /// </summary>
        [DataMemberAttribute]
        public int HAMaxRetrySeconds
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public int HAMilliSecondsBetweenTries
        {
            get;
            set;
        }

        #endregion
    }
}
