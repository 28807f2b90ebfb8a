/*
 * Holds one workstation's name, its last call date and call info as plain strings, and a reference
 * to its clsSite, all freely settable.
 */
namespace Galtarix.Reporting.Configuration.Server
{
    public class clsWorkstation
    {
        string _name;
        string _callDate;
        string _callInfo;
        clsSite _site;

        /// <summary>
        /// Only the name is set here; CallDate, CallInfo and Site stay null until assigned.
        /// </summary>
        public clsWorkstation(string Name)
        {
            _name = Name;
        }

        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        public string CallDate
        {
            get { return _callDate; }
            set { _callDate = value; }
        }
        public string CallInfo
        {
            get { return _callInfo; }
            set { _callInfo = value; }
        }
        public clsSite Site
        {
            get { return _site; }
            set { _site = value; }
        }

        public override string ToString()
        {
            return _name;
        }
    }
}
