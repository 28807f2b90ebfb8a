using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration.API
{
    /// <summary>
    /// Helper data, used for transferring the current session state to the reporting service.
    /// </summary>
    [Serializable]
    [DataContract]
    public class DocumentPartialData
    {
        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        /// <value>
        /// The identifier.
        /// </value>
        [DataMember]
        public string Id { get; set; }

        /// <summary>
        /// Gets or sets the page ids.
        /// </summary>
        /// <value>
        /// The page ids.
        /// </value>
		[DataMember]
        public IList<string> PageIds { get; set; }

        /// <summary>
        /// Gets or sets the root folder position.
        /// </summary>
        /// <value>
        /// The root folder position.
        /// </value>
		[DataMember]
        public int RootFolderPosition { get; set; }

        /// <summary>
        /// Gets or sets the position of the subfolder.
        /// </summary>
        /// <value>
        /// The position of the subfolder.
        /// </value>
		[DataMember]
        public int SubfolderPosition { get; set; }

        /// <summary>
        /// Gets or sets the time spent.
        /// </summary>
        /// <value>
        /// The time spent.
        /// </value>
		[DataMember]
        public int TimeSpent { get; set; }
    }
}
