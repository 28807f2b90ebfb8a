using System;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Communicates administration parameter settings between the database and the external system
    /// </summary>
    internal class AdminParameter : IAdminParam
    {
        /// <summary>
        /// The -1 default is overwritten by the constructor, so it only applies if another
        /// constructor is added.
        /// </summary>
        private int _paramType = -1;
        private string _paramValue = "";
        private string _paramVersion = "";

        /// <summary>
        /// Constructor
        /// </summary>
        internal AdminParameter ( int tp, string val, string vers )
        {
            _paramType = tp;
            // A null argument leaves the empty-string default, so ParamValue and ParamVersion are
            // never null; the property setters also ignore null.
            if (val != null) { _paramValue = val; }
            if (vers != null) { _paramVersion = vers; }
        }

        /// <summary>
        /// Type of parameter
        /// </summary>
        public int ParamType { get { return _paramType; } set { _paramType = value; } }

        /// <summary>
        /// Value for this parameter
        /// </summary>
        public string ParamValue { get { return _paramValue; } set { if (value != null) { _paramValue = value; } } }

        /// <summary>
        /// Version identification
        /// </summary>
        public string ParamVersion { get { return _paramVersion; } set { if (value != null) { _paramVersion = value; } } }
    }
}
