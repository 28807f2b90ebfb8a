using System;
using System.Runtime.Serialization;

namespace Galtarix.SAL.Inf
{
    /******************************************************************************/
    /// <summary>Provides information about a SAL license.</summary>
    /// <include file="SALicenseInfo.Doc.xml" path="doc/type[@name=&quot;SALicenseInfo&quot;]/*" />
    /******************************************************************************/
    [DataContract(Namespace="http://Galtarix.SAL.Server/KnownTypes/1.0")]
    [Serializable]
    public class SALicenseInfo : ACLicInf.ILicenseInfo
    {
        /// <summary>
        /// The DataMember names and the contract namespace form the wire contract with clients. The
        /// field names can change without breaking it, but the Name values cannot.
        /// </summary>
        [DataMember(Name="ID")]
        private int                 m_nID;
        [DataMember(Name="Name")]
        private string              m_strName;
        [DataMember(Name="FeatureCountMax")]
        private int                 m_nFeatureCountMax;
        [DataMember(Name="PeriodicVolumeTime")]
        private int                 m_nPeriodicVolumeTime;
        [DataMember(Name="PeriodicVolumeMax")]
        private int                 m_nPeriodicVolumeMax;
        [DataMember(Name="AbsoluteVolumeMax")]
        private int                 m_nAbsoluteVolumeMax;
        [DataMember(Name="Expires")]
        private System.DateTime     m_dtmExpires;
        [DataMember(Name="FeatureCountCurrent")]
        private int                 m_nFeatureCountCurrent;
        [DataMember(Name="PeriodicVolumeCurrent")]
        private int                 m_nPeriodicVolumeCurrent;
        [DataMember(Name="PeriodStart")]
        private System.DateTime     m_dtmPeriodStart;
        [DataMember(Name="AbsoluteVolumeCurrent")]
        private int                 m_nAbsoluteVolumeCurrent;
        [DataMember(Name="SystemLicense")]
        private bool				m_bSystemLicense;

        /******************************************************************************/
        /// <summary>SALicenseInfo constructor.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/constructor[@name=&quot;SALicenseInfo#constructor&quot;]/*" />
        /******************************************************************************/
        public SALicenseInfo( int               id,
                              string            name,
                              int               featureCountMax,
                              int               periodicVolumeTime,
                              int               periodicVolumeMax,
                              int               absoluteVolumeMax,
                              DateTime          expires,
                              int               featureCountCurrent,
                              int               periodicVolumeCurrent,
                              DateTime          periodStart,
                              int               absoluteVolumeCurrent,
						      bool              bSystemLicense )
        {
            m_nID                   = id;
            m_strName               = name;
            m_nFeatureCountMax      = featureCountMax;
            m_nPeriodicVolumeTime   = periodicVolumeTime;
            m_nPeriodicVolumeMax    = periodicVolumeMax;
            m_nAbsoluteVolumeMax    = absoluteVolumeMax;
            m_dtmExpires            = expires;
            m_nFeatureCountCurrent  = featureCountCurrent;
            m_nPeriodicVolumeCurrent= periodicVolumeCurrent;
            m_dtmPeriodStart        = periodStart;
            m_nAbsoluteVolumeCurrent= absoluteVolumeCurrent;

			m_bSystemLicense		= bSystemLicense;
        }

        /******************************************************************************/
        /// <summary>Identifies the license to which this <see cref="ILicenseInfo"/> object refers.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;ID&quot;]/*" />
        /******************************************************************************/
        public int ID
        {
            get { return m_nID; }
        }

        /******************************************************************************/
        /// <summary>Returns the product name of the license to which this <see cref="ILicenseInfo"/> object refers.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;Name&quot;]/*" />
        /******************************************************************************/
        public string Name
        {
            get { return m_strName; }
        }

        /******************************************************************************/
        /// <summary>If the license allows for feature counting, this returns the maximum number of simultaneous
        /// licenses that the server will issue. If the license only guarantees a certain
        /// number of pages simultaneous service, or is time-based, this value is meaningless.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;FeatureCountMax&quot;]/*" />
        /******************************************************************************/
        public int FeatureCountMax
        {
            get { return m_nFeatureCountMax; }
        }

        /******************************************************************************/
        /// <summary>If the license has a maximum number of items which can be processed per some period of time,
        /// this returns the number of units of time covered by the license's <see cref="PeriodicVolumeMax"/>.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;PeriodicVolumeTime&quot;]/*" />
        /******************************************************************************/
        public int PeriodicVolumeTime
        {
            get { return m_nPeriodicVolumeTime; }
        }

        /******************************************************************************/
        /// <summary>If the license has a maximum number of items which can be processed per some period of time,
        /// this returns the maximum number of things which can be processed per the time period.
        /// Other values may apply for lifetime volume as well; see the <see cref="AbsoluteVolumeMax"/> property.
        /// Note that this is the maximum number of things which can be processed billed to the message digest
        /// used to access the server. If the license is shared, there may be other constraints imposed by the
        /// license itself.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;PeriodicVolumeMax&quot;]/*" />
        /******************************************************************************/
        public int PeriodicVolumeMax
        {
            get { return m_nPeriodicVolumeMax; }
        }

        /******************************************************************************/
        /// <summary>If the license has a maximum number of items which can be processed for the lifetime of the license,
        /// this returns the maximum number of things which can be processed. Other values may apply for periodic
        /// (per-day) volume as well; see <see cref="PeriodicVolumeMax"/>.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;AbsoluteVolumeMax&quot;]/*" />
        /******************************************************************************/
        public int AbsoluteVolumeMax
        {
            get { return m_nAbsoluteVolumeMax; }
        }
        
        /******************************************************************************/
        /// <summary>Returns the expiration date of the license.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;Expires&quot;]/*" />
        /******************************************************************************/
        public System.DateTime Expires
        {
            get { return m_dtmExpires; }
        }

        /******************************************************************************/
        /// <summary>If the license is feature-based, this identifies the number of features currently in use. Note that
        /// this value is the sum of the <see cref="FeatureCountCurrent"/> property for all 
        /// <see cref="SALicenseInfo"/> objects representing each license in the entire subsystem.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;FeatureCountCurrent&quot;]/*" />
        /******************************************************************************/
        public int FeatureCountCurrent
        {
            get { return m_nFeatureCountCurrent; }
        }
        
        /******************************************************************************/
        /// <summary>If the license is periodic-volume-based, this identifies the number of items 
        /// currently processed in this period.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;PeriodicVolumeCurrent&quot;]/*" />
        /******************************************************************************/
        public int PeriodicVolumeCurrent
        {
            get { return m_nPeriodicVolumeCurrent; }
        }

        /******************************************************************************/
        /// <summary>If the license is periodic-volume-based, this identifies the current period begin
        /// date. The period is considered to elapse when <see cref="PeriodicVolumeTime"/> days have
        /// passed since the period start.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;PeriodStart&quot;]/*" />
        /******************************************************************************/
        public System.DateTime PeriodStart
        {
            get { return m_dtmPeriodStart; }
        }

        /******************************************************************************/
        /// <summary>If the license is absolute-volume-based, this identifies the number of items processed
        /// during the lifetime of the license to this point.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/property[@name=&quot;AbsoluteVolumeCurrent&quot;]/*" />
        /******************************************************************************/
        public int AbsoluteVolumeCurrent
        {
            get { return m_nAbsoluteVolumeCurrent; }
        }

        /******************************************************************************/
        /// <summary>Identifies whether the license is a volume license (one based on the number of items processed,
		/// rather than feature counting). A volume license guarantees a certain number of those items may be processed,
		/// perhaps limited to a certain period and/or a year, and perhaps several different 
		/// kinds of processing may be covered. The number of items may also be limited over the lifetime of
		/// the license.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/method[@name=&quot;IsVolumeLicense&quot;]/*" />
        /******************************************************************************/
        public bool IsVolumeLicense()
        {
            // A negative maximum means "no limit of this kind". The license counts as a volume
            // license when at least one of the two maxima is zero or more.
            if ((m_nPeriodicVolumeMax < 0) && (m_nAbsoluteVolumeMax < 0))
            {
                return false;
            }
            
            return true;
        }
        
        /******************************************************************************/
        /// <summary>Identifies whether the license applies only to a certain number of simultaneous
		/// page-processing operations. Note that the license is not absolutely cast in one form; the
		/// same license could be a feature or a volume license, or feature-related and a volume on top of that.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/method[@name=&quot;IsFeatureLicense&quot;]/*" />
        /******************************************************************************/
        public bool IsFeatureLicense()
        {
            // A negative FeatureCountMax means feature counting does not apply. Zero still counts
            // as a feature license.
            if (m_nFeatureCountMax < 0)
            {
                return false;
            }

            return true;
        }
        
        /******************************************************************************/
        /// <summary>Returns the number of pages still available. This is determined for periodic- and
        /// absolute-volume licenses, and is not meaningful for feature-count or time-based licenses.</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/method[@name=&quot;GetAvailableVolume&quot;]/*" />
        /******************************************************************************/
        public int GetAvailableVolume()
        {
            // Returns -1 for a license that is not volume-based, so a caller must tell that case
            // apart from 0, which means exhausted.
            if (true == IsVolumeLicense())
            {
                int nAvail = 0;
                if (m_nPeriodicVolumeMax >= 0)
                {
                    // This can go negative when usage is over the limit. It is not clamped.
                    nAvail = m_nPeriodicVolumeMax - m_nPeriodicVolumeCurrent;
                }

                if (m_nAbsoluteVolumeMax >= 0)
                {
                    // The periodic and absolute remainders are added together, not combined as a
                    // minimum. Example: periodic 100-40=60 plus absolute 1000-900=100 gives 160.
                    nAvail += m_nAbsoluteVolumeMax - m_nAbsoluteVolumeCurrent;
                }
                return nAvail;
            }
            
            return -1;
        }

        /******************************************************************************/
        /// <summary>Identifies whether the license defines a system "count".</summary>
        /// <include file="SALicenseInfo.Doc.xml" path="doc/method[@name=&quot;IsSystemLicense&quot;]/*" />
        /******************************************************************************/
        public bool IsSystemLicense()
        {
            return m_bSystemLicense;
        }
    }
}
