/*
 * Carries the settings handed to the scheduler by ConsumeSchedulerService.Initialize: license and
 * code strings, high-availability retry values, a demo flag and a LicenseInfo. In a 32-bit process
 * the constructor fills LicenseInfo by loading a licensing assembly with this assembly's version
 * and calling a static ToString on its provider type through reflection; in a 64-bit process
 * LicenseInfo stays null. CodesEmpty reports whether any of the four code strings holds real
 * content.
 */
using System;
using System.Runtime.Serialization;

using Galtarix.Server.Scheduler.Interface;
using System.Reflection;

namespace Galtarix.Server.Scheduler.Interface
{
    [DataContractAttribute]
    public class InitSchedulerObject
    {
        #region attributes

        /// <summary>
        /// Marker value that CodesEmpty treats exactly like a null or empty code.
        /// </summary>
        const string EMPTY_CODE = "|||";

        [DataMemberAttribute]
        public string KnowledgeBaseLicString
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public string ImageCode
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public string XDocCode
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public string ProjectCode
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public string RecognizerCode
        {
            get;
            set;
        }

        /// <summary>
        /// The private setter leaves assignment to the constructor and the data contract
        /// serializer; callers can only read it.
        /// </summary>
        [DataMemberAttribute]
        public LicenseInfo LicenseInfo { get; private set; }

        /// <summary>
        /// True only when all four codes are null, empty or EMPTY_CODE; the first code holding
        /// anything else returns false. KnowledgeBaseLicString is not checked, and this getter has
        /// no DataMember, so it is not serialized.
        /// </summary>
        public bool CodesEmpty
        {
            get
            {
                if ((!string.IsNullOrEmpty(this.ImageCode)) && (this.ImageCode != EMPTY_CODE))
                    return false;
                if ((!string.IsNullOrEmpty(this.XDocCode)) && (this.XDocCode != EMPTY_CODE))
                    return false;
                if ((!string.IsNullOrEmpty(this.ProjectCode)) && (this.ProjectCode != EMPTY_CODE))
                    return false;
                if ((!string.IsNullOrEmpty(this.RecognizerCode)) && (this.RecognizerCode != EMPTY_CODE))
                    return false;
                return true;
            }
        }

        [DataMemberAttribute]
        public bool SupportHighAvailability
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public int MaxRetrySeconds
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public int MilliSecondsBetweenTries
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public bool DemoMode
        {
            get;
            set;
        }
        #endregion

        #region construction
        public InitSchedulerObject()
        {
            if( Environment.Is64BitProcess)
            {
                return;
            }

            // The licensing assembly is requested with this assembly's own version; if it cannot
            // be loaded, Assembly.Load throws and construction fails.
            string version = typeof(InitSchedulerObject).Assembly.GetName().Version.ToString();
            string assemblyFullyQualifiedName = $"Galtarix.Mailroom.Licensing, Version={version}, Culture=neutral, PublicKeyToken=06e0ab9a933d8226";
            Assembly licensingAssembly = Assembly.Load(new AssemblyName(assemblyFullyQualifiedName));

            // Invoke gets null as both target and arguments, so the provider's ToString must be
            // static and parameterless; a result that is not a string becomes null through the as
            // cast.
            this.LicenseInfo = new LicenseInfo() { Value = licensingAssembly.GetType("Galtarix.Mailroom.Licensing.Provider").GetMethod("ToString").Invoke(null, null) as string };
        }

        #endregion
    }

    public class LicenseInfo
    {
        #region attributes

        /// <summary>
        /// Defaults to an empty string rather than null.
        /// </summary>
        public string Value = string.Empty;

        #endregion
    }
}
