using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// A page of a document; OriginalPageId stays empty unless the page is a copy.
    /// </summary>
    [DataContract]
    internal class Page : IPage
    {
        internal Page(string id)
        {
            Id = id;
            OriginalPageId = string.Empty;
        }

        [DataMember]
        public string Id { get; set; }

        [DataMember]
        public string OriginalPageId { get; set; }
    }
}
