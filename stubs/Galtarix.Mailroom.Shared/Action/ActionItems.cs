// Stand-in for the maker's shared mailroom library Galtarix.Mailroom.Shared (not in this tree): the edit actions that a
// batch's events record, saved to and loaded from the tracking file.
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace Galtarix.Mailroom.Shared.Action
{
    /// <summary>
    /// The tracking file of a batch's actions: the extraction process saves what it recorded, the
    /// server loads it and reports the actions.
    /// </summary>
    public class ActionItems
    {
        private static readonly XmlSerializer Serializer = new XmlSerializer(typeof(List<ActionItem>));

        public ActionItems()
        {
        }

        public ActionItems(List<ActionItem> list)
        {
            List = list;
        }

        public List<ActionItem> List { get; private set; }

        public void Save(string fileName)
        {
            using (var stream = File.Create(fileName))
            {
                Serializer.Serialize(stream, List ?? new List<ActionItem>());
            }
        }

        public void Load(string fileName)
        {
            using (var stream = File.OpenRead(fileName))
            {
                List = (List<ActionItem>)Serializer.Deserialize(stream);
            }
        }
    }
}
