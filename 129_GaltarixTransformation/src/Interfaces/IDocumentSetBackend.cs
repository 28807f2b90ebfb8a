using System.Collections.Generic;
using System.Data;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// The storage of a document set: it creates, imports, loads and saves the set's DataSet, and
    /// counts and adds documents without loading the set.
    /// </summary>
    public interface IDocumentSetBackend
    {
        eDocumentSetType Type { get; }

        string BaseDir { get; }

        string Filename { get; }

        string StorageFilename { get; }

        bool HasStorage { get; }

        bool SupportsSave { get; }

        bool SupportsMultipleSubSets { get; }

        bool IsBackendReadOnly { get; }

        void CreateDocumentSet();

        DataSet Import(string baseDir, ImportDocSettings importSettings, string initialDocSubSetName, bool createFolders);

        void Load();

        bool CheckReadOnly();

        DataSet GetDocumentSetDataSet();

        void Save(DataSet data);

        void Save(IList<DataRow> documentRows);

        void SaveAs(DataSet data, string toBasePath);

        int GetDocumentCount(string subSetName);

        void AddDocument(CscXDocument xDoc, string subSetName, IDictionary<string, string> dictionary);

        IEnumerable<string> GetDocumentSubSetNames();
    }
}
