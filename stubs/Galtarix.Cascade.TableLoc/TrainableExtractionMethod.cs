// Stand-in for the part of the native engine's locators that the trainable locators share: the trainable extraction
// method interface (Galtarix.Cascade.Project.ICscTrainableExtractionMethod) that the knowledge base controls of the
// locator dialogs use. The knowledge bases that a locator uses are kept by name; training is the native engine's work,
// so it gives no result. Knowledge base licences cannot be activated here: AddLicenseSerialNumber always refuses.
namespace Galtarix.Cascade.StandIn
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;

    public abstract class TrainableExtractionMethod : ExtractionMethod, ICscTrainableExtractionMethod
    {
        private readonly List<string> knowledgeBases = new List<string>();
        private readonly List<KeyValuePair<string, string>> licenses = new List<KeyValuePair<string, string>>();
        private string knowledgeBasePath = string.Empty;

        protected TrainableExtractionMethod(string name) : base(name)
        {
        }

        public override bool SupportTraining(int SubFieldIndex) => true;
        public virtual bool SupportGenericTraining(int SubFieldIndex) => true;
        public virtual bool SupportSpecificTraining(int SubFieldIndex) => true;
        public virtual bool SupportKnowledgeBases(CscKnowledgeBaseAlgo KBAlgo) => true;
        public virtual bool SupportOnlineLearning() => false;
        public virtual string DefaultKBFileExtension => "kb";
        public virtual string KBTypeDisplayName => DisplayName;

        public virtual void ClearTrainingData(string vcGuid)
        {
        }

        /// <summary>Training is the native engine's work: no training information.</summary>
        public virtual CscLocatorTrainingInfo TrainDocument(CscXDocument pXDoc, CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode) => null;

        public virtual bool ValidateTrainingDocument(CscXDocument pXDoc, CscXDocField pTrainingData, out string ValidationError)
        {
            ValidationError = string.Empty;
            return true;
        }

        public virtual void DetectKeywords(CscXDocument pXDoc, int FieldIndex, int AssignedSubFieldIndex)
        {
        }

        public virtual void RenameField(string oldFieldName, string newFieldName)
        {
        }

        public virtual void SetKnowledgeBasePath(string path) => knowledgeBasePath = path ?? string.Empty;
        public virtual string GetKnowledgeBasePath() => knowledgeBasePath;

        public virtual void UseKnowledgeBase(string Name)
        {
            if (!knowledgeBases.Exists(kb => string.Equals(kb, Name, StringComparison.OrdinalIgnoreCase))) knowledgeBases.Add(Name);
        }

        public virtual void RemoveKnowledgeBase(string Name) => knowledgeBases.RemoveAll(kb => string.Equals(kb, Name, StringComparison.OrdinalIgnoreCase));
        public virtual int UsedKnowledgeBaseCount => knowledgeBases.Count;
        public virtual string get_UsedKnowledgeBaseName(int Index) => knowledgeBases[Index];
        public virtual string get_UsedKnowledgeBasePath(int Index) => Path.Combine(knowledgeBasePath, knowledgeBases[Index]);
        public virtual int LicenseSNCount => licenses.Count;
        public virtual string get_LicenseSerialNumber(int Index) => licenses[Index].Value;
        public virtual string get_LicenseKB(int Index) => licenses[Index].Key;
        public string UsedKnowledgeBaseName(int Index) => get_UsedKnowledgeBaseName(Index);
        public string LicenseSerialNumber(int Index) => get_LicenseSerialNumber(Index);
        public string LicenseKB(int Index) => get_LicenseKB(Index);
        public virtual void RemoveLicenseSerialNumber(int Index) => licenses.RemoveAt(Index);

        /// <summary>A knowledge base licence cannot be activated here: always refused.</summary>
        public virtual void AddLicenseSerialNumber(string KBName, string SerialNumber, int CheckSum)
        {
            throw new UnauthorizedAccessException("The knowledge base licence cannot be activated: no licence server is available.");
        }
    }
}
