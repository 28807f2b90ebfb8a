/*
 * Holds one workstation record, with its machine name, site name, call date and call info, and
 * maps it to short XML element names for XmlSerializer and to database column names through
 * ColumnAttributes. Each value sits in a public __ field with an XmlIgnore Specified flag; the
 * properties read the field, and their setters raise the flag, so XmlSerializer writes only values
 * that were set or read from XML.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.DataLayer;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Unlike the other base classes here, this one has no DataContract or DataMember marks.
    /// </summary>
    public class WorkstationBase : ColumnInfo, IWorkstation
    {
        #region Fields

        /// <summary>
        /// Starts at -1 until assigned; __WorkstationKeySpecified, not the value, shows whether a
        /// key was supplied.
        /// </summary>
        [XmlElement("wor_key")]
        public int __WorkstationKey = -1;
        [XmlIgnore()]
        public bool __WorkstationKeySpecified = false;


        [XmlElement("mac_nam")]
        public string __MachineName = String.Empty;
        [XmlIgnore()]
        public bool __MachineNameSpecified = false;


        [XmlElement("sit_nam")]
        public string __SiteName = String.Empty;
        [XmlIgnore()]
        public bool __SiteNameSpecified = false;


        /// <summary>
        /// Defaults to DateTime.MinValue, so an unset call date reads as that minimum until the
        /// property or XML assigns one.
        /// </summary>
        [XmlElement("cal_dat")]
        public DateTime __CallDate = DateTime.MinValue;
        [XmlIgnore()]
        public bool __CallDateSpecified = false;


        [XmlElement("cal_inf")]
        public string __CallInfo = String.Empty;
        [XmlIgnore()]
        public bool __CallInfoSpecified = false;


        #endregion

        #region Properties
        /// <summary>
        /// All five columns pass true as the second ColumnAttributes argument. Each setter marks
        /// Specified before storing, so even assigning a default value causes the element to be
        /// written.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("workstation_key", true, typeof(int), "int")]
        public int WorkstationKey
        {
            get
            {
                return this.__WorkstationKey;
            }
            set
            {
                this.__WorkstationKeySpecified = true;
                this.__WorkstationKey = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("machine_name", true, typeof(string), "string")]
        public string MachineName
        {
            get
            {
                return this.__MachineName;
            }
            set
            {
                this.__MachineNameSpecified = true;
                this.__MachineName = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("site_name", true, typeof(string), "string")]
        public string SiteName
        {
            get
            {
                return this.__SiteName;
            }
            set
            {
                this.__SiteNameSpecified = true;
                this.__SiteName = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("call_date", true, typeof(DateTime), "DateTime")]
        public DateTime CallDate
        {
            get
            {
                return this.__CallDate;
            }
            set
            {
                this.__CallDateSpecified = true;
                this.__CallDate = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("call_info", true, typeof(string), "string")]
        public string CallInfo
        {
            get
            {
                return this.__CallInfo;
            }
            set
            {
                this.__CallInfoSpecified = true;
                this.__CallInfo = value;
            }
        }


        #endregion
    }
}
