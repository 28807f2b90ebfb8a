// Stand-in for the native document engine: the knowledge base of a trainable locator (CscKnowledgeBaseInfoClass).
// Training keeps the training data of each document (the field that the locator is trained with: its sub-fields'
// values and places) and counts the documents; what the native engine learns from them is not computed. Save writes
// the knowledge base (its name, description, owner and licence text, the type of the locator method and the training
// algorithm, and what was trained) to the stand-in's own file (EngineFile); LoadInfo and Load read it back.
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscKnowledgeBaseInfoClass
    {
        /// <summary>The locator method is the locator's own: it is not written with the knowledge base.</summary>
        internal override bool Persists(string name) => name != "ExtractionMethod";

        /// <summary>Starts a new training with the method that the knowledge base is for.</summary>
        public override void StartTraining(CscKnowledgeBaseAlgo KBAlgo)
        {
            Values["KnowledgeBaseAlgo"] = KBAlgo;
            Values["KnowledgeBaseType"] = ExtractionMethod?.Name;
            Values["KnowledgeBaseTypeDisplayName"] = (ExtractionMethod as ICscTrainableExtractionMethod)?.KBTypeDisplayName;
            Values.Remove("DocumentList");
        }

        public override void StartTraining(ICscExtractionMethod pExtractionMethod, CscKnowledgeBaseAlgo KBAlgo)
        {
            ExtractionMethod = pExtractionMethod;
            StartTraining(KBAlgo);
        }

        /// <summary>Keeps the document's training data; DocumentCount counts them.</summary>
        public override CscLocatorTrainingInfo TrainDocument(CscXDocument pXDoc, CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode)
        {
            Call("AddDocument", new object[] { pTrainingData });
            return null;
        }

        public override void StopTraining()
        {
        }

        public override void Save(string FileName)
        {
            Values.Remove("FileName");
            EngineFile.Save(this, FileName);
            Values["FileName"] = FileName;
        }

        public override void LoadInfo(string FileName) => Load(FileName);

        public override void Load(string FileName)
        {
            EngineFile.Load(this, FileName);
            Values["FileName"] = FileName;
        }
    }
}
