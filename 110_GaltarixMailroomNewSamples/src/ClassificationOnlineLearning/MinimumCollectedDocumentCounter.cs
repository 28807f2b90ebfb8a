using System.Globalization;
using System.IO;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    /// <summary>
    /// The number of documents collected for classifier training since the classifiers of the generation were
    /// last trained, kept in a file of the generation; training waits until the project's minimum is collected.
    /// </summary>
    public class MinimumCollectedDocumentCounter
    {
        public int Count { get; set; }

        /// <summary>
        /// Reads the count from the file; without the file nothing is collected yet.
        /// </summary>
        public void Load(string filename)
        {
            Count = File.Exists(filename) ? int.Parse(File.ReadAllText(filename).Trim(), CultureInfo.InvariantCulture) : 0;
        }

        public void Save(string filename)
        {
            File.WriteAllText(filename, Count.ToString(CultureInfo.InvariantCulture));
        }
    }
}
