// Stand-in for the BPM server's project manager library, which reads a project file (project.fpr):
// here a project file is XML, gzip-compressed or plain, of this form:
//   <project id="..." description="..." foldering="true|false" type="..." generativeAIClassificationType="0">
//     <class id="..." name="..." parent="..."/>
//     <trainingsets classification="..." extraction="..." table="..."
//                   absoluteClassification="..." absoluteExtraction="..." absoluteTable="..."/>
//     <folder id="..." name="...">folder type XML</folder>
//   </project>
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using Agility.Server.Core.Model.Capture;
using Galtarix.CEBPM.Server.Repository.ProjectManager.ProjectStructure;
using Galtarix.CEBPM.Server.Repository.ProjectManager.Utilities;
using CoreModelProjectType = Agility.Server.Core.Model.Capture.Projects.ProjectType;

namespace Galtarix.CEBPM.Server.Repository.ProjectManager
{
    public interface IProjectManager
    {
        DocumentTypeCollection GetClasses();

        TrainingSetPaths GetTrainingSetPaths();

        string GetProjectDescription();

        int GetGenerativeAiClassificationTypeSettings();
    }

    public class KttProjectManager : IProjectManager
    {
        private readonly XElement _project;

        private KttProjectManager(XElement project)
        {
            _project = project;
        }

        /// <summary>
        /// Reads a project file; the second argument (a project folder for external references) is
        /// not needed to read the classes and training sets.
        /// </summary>
        public static KttProjectManager CreateFromFpr(byte[] projectFile, string projectFolder)
        {
            return new KttProjectManager(XElement.Parse(Converter.GetDecompressedString(projectFile)));
        }

        public DocumentTypeCollection GetClasses()
        {
            var classes = new DocumentTypeCollection();
            classes.AddRange(_project.Elements("class").Select(c => new DocumentType
            {
                Identity = new DocumentTypeIdentity { Id = (string)c.Attribute("id"), Name = (string)c.Attribute("name") },
                ParentDocumentType = c.Attribute("parent") == null ? null : new DocumentTypeIdentity { Id = (string)c.Attribute("parent") }
            }));
            return classes;
        }

        public TrainingSetPaths GetTrainingSetPaths()
        {
            XElement sets = _project.Element("trainingsets");
            return new TrainingSetPaths
            {
                HasTrainingSetPaths = sets != null,
                RelativeClassificationTrainingSetPath = (string)sets?.Attribute("classification") ?? "ClassificationTraining",
                RelativeExtractionTrainingSetPath = (string)sets?.Attribute("extraction") ?? "ExtractionTraining",
                RelativeTableTrainingSetPath = (string)sets?.Attribute("table") ?? "TableTraining",
                AbsoluteClassificationTrainingSetPath = (string)sets?.Attribute("absoluteClassification") ?? string.Empty,
                AbsoluteExtractionTrainingSetPath = (string)sets?.Attribute("absoluteExtraction") ?? string.Empty,
                AbsoluteTableTrainingSetPath = (string)sets?.Attribute("absoluteTable") ?? string.Empty
            };
        }

        public string GetProjectDescription() => (string)_project.Attribute("description") ?? string.Empty;

        public int GetGenerativeAiClassificationTypeSettings() => (int?)_project.Attribute("generativeAIClassificationType") ?? 0;
    }

    /// <summary>
    /// Brings a project of the desktop product into the server's form.
    /// </summary>
    public class KttProjectImport
    {
        private readonly XElement _project;

        public KttProjectImport(byte[] projectFile)
        {
            _project = XElement.Parse(Converter.GetDecompressedString(projectFile));
        }

        public bool IsFolderingEnabled() => (bool?)_project.Attribute("foldering") ?? false;

        public FolderType GetFolders()
        {
            XElement folder = _project.Element("folder");
            return folder == null ? null : new FolderType { Id = (string)folder.Attribute("id"), Name = (string)folder.Attribute("name"), Xml = folder.Value };
        }

        public void ConvertProjectToKta(CoreModelProjectType projectType)
        {
            _project.SetAttributeValue("type", projectType);
        }

        public string GetProjectGuid()
        {
            if (_project.Attribute("id") == null)
                _project.SetAttributeValue("id", Guid.NewGuid().ToString("N").ToUpperInvariant());
            return (string)_project.Attribute("id");
        }

        public byte[] GetGzippedProjectFile()
        {
            using (var compressed = new MemoryStream())
            {
                using (var gzip = new GZipStream(compressed, CompressionMode.Compress))
                {
                    byte[] text = Encoding.UTF8.GetBytes(_project.ToString());
                    gzip.Write(text, 0, text.Length);
                }
                return compressed.ToArray();
            }
        }
    }
}

namespace Galtarix.CEBPM.Server.Repository.ProjectManager.ProjectStructure
{
    /// <summary>
    /// Where a project keeps its training sets, relative to the project folder and absolute.
    /// </summary>
    public class TrainingSetPaths
    {
        public bool HasTrainingSetPaths { get; set; }
        public string RelativeClassificationTrainingSetPath { get; set; }
        public string RelativeExtractionTrainingSetPath { get; set; }
        public string RelativeTableTrainingSetPath { get; set; }
        public string AbsoluteClassificationTrainingSetPath { get; set; }
        public string AbsoluteExtractionTrainingSetPath { get; set; }
        public string AbsoluteTableTrainingSetPath { get; set; }
    }
}

namespace Galtarix.CEBPM.Server.Repository.ProjectManager.Utilities
{
    public static class Converter
    {
        /// <summary>
        /// A project file as text: gzip-compressed files are decompressed, others read as UTF-8.
        /// </summary>
        public static string GetDecompressedString(byte[] data)
        {
            if (data.Length < 2 || data[0] != 0x1f || data[1] != 0x8b)
                return Encoding.UTF8.GetString(data);
            using (var gzip = new GZipStream(new MemoryStream(data), CompressionMode.Decompress))
            using (var reader = new StreamReader(gzip, Encoding.UTF8))
                return reader.ReadToEnd();
        }
    }
}
