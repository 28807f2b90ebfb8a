/*
 * Selects the training documents of a document set: confirmed documents with a non-empty class
 * name that appear in at least one subset that is neither the all-documents subset nor ignored.
 * GetTrainingDocuments groups these documents by class name. The other methods either count those
 * groups or narrow one class further to documents whose value for a given key converts to true. A
 * null document set yields an empty result from every method.
 */
using Galtarix.Transformation.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Transformation.Training
{
    /// <summary>
    /// Provides functions to get the training documents of a document set.
    /// </summary>
    public class TrainingDocumentCollector
    {
        public static IDictionary<string, IList<IDocument>> GetTrainingDocuments(IDocumentSet docSet)
        {

            Dictionary<string, IList<IDocument>> trainingDocuments = new Dictionary<string, IList<IDocument>>();

            // A null docSet yields no names, so the loop is skipped and an empty dictionary is
            // returned.
            IList<string> docSetNames = docSet?.GetDocumentSubSetNames() ?? new List<string>();

            // Visits every subset, so a document listed in several valid subsets is reached more
            // than once; the Contains check below keeps it to a single entry per class.
            foreach (var subSetName in docSetNames)
            {
                IDocumentSubSet subSet = docSet.GetDocumentSubSet(subSetName);
                if (!subSet.IsAllDocuments && !subSet.Ignore)
                {
                    foreach (IDocument document in subSet.Documents)
                    {
                        string className = document.Classname;
                        if (document.IsConfirmed && !string.IsNullOrEmpty(className))
                        {
                            if (!trainingDocuments.ContainsKey(className))
                            {
                                trainingDocuments[className] = new List<IDocument>();
                            }
                            if (!trainingDocuments[className].Contains(document))
                            {
                                trainingDocuments[className].Add(document);
                            }
                        }
                    }
                }
            }
            return trainingDocuments;
        }

        /// <summary>
        /// Returns a list of training documents per className. Documents are excluded if they are not part of a documentSubSet that is neither the AllDocuments subset nor ignored.
        /// </summary>
        public static IList<IDocument> GetTrainingDocumentsByClassName(IDocumentSet docSet, string className)
        {
            if (string.IsNullOrEmpty(className))
                return new List<IDocument>();

            var trainingDocuments = new List<IDocument>();

            // Starts from the all-documents subset, so only documents listed there are considered,
            // and then keeps those that also appear in a valid subset.
            List<IDocument> docs = docSet?.AllDocumentsSubSet.Documents.Where(doc => doc.Classname == className && doc.IsConfirmed).ToList() ?? new List<IDocument>();
            IList<string> docSetNames = docSet?.GetDocumentSubSetNames() ?? new List<string>();

            foreach (IDocument doc in docs)
            {
                if (IsDocumentBelongsToValidSubSet(docSet, docSetNames, doc))
                    trainingDocuments.Add(doc);
            }

            return trainingDocuments;
        }

        /// <summary>
        /// Returns true at the first subset that is not the all-documents subset, is not ignored
        /// and contains the document. Returns false when no subset qualifies or the name list is
        /// empty.
        /// </summary>
        private static bool IsDocumentBelongsToValidSubSet(IDocumentSet docSet, IList<string> subSetNames, IDocument doc)
        {
            bool isValidSubset = false;
            foreach (string subsetName in subSetNames)
            {
                IDocumentSubSet subSet = docSet.GetDocumentSubSet(subsetName);
                if (!subSet.IsAllDocuments && !subSet.Ignore && subSet.Documents.Contains(doc))
                {
                    isValidSubset = true;
                    break;
                }
            }
            return isValidSubset;

        }

        public static IDictionary<string, int> GetTrainingDocumentCountPerClassByKey(IDocumentSet docSet, string key)
        {
            Dictionary<string, int> trainingDocumentCountPerClassByKey = new Dictionary<string, int>();
            if (docSet == null)
                return trainingDocumentCountPerClassByKey;

            var trainingDocumentsPerClass = GetTrainingDocuments(docSet);

            // Without a key, each class's count is simply the size of its group.
            if (string.IsNullOrEmpty(key))
                return trainingDocumentsPerClass.ToDictionary(keyValuePair => keyValuePair.Key,
                                                                    keyValuePair => keyValuePair.Value.Count);

            foreach (var className in trainingDocumentsPerClass.Keys)
            {
                // Keeps documents that have the key and whose value Convert.ToBoolean turns into
                // true; a value it cannot convert makes the call throw.
                var docsWithKey = trainingDocumentsPerClass[className].Where(doc => doc.KeyValuePairs.Keys.Contains(key))
                                                                               .Where(doc => Convert.ToBoolean(doc.KeyValuePairs[key]));

                // Every class that has training documents gets an entry, even when none of them
                // has the key, in which case the count is 0.
                trainingDocumentCountPerClassByKey[className] = docsWithKey.ToList().Count();
            }

            return trainingDocumentCountPerClassByKey;
        }

        public static IList<IDocument> GetTrainingDocumentsByClassNameAndKey(IDocumentSet docSet, string className, string key)
        {
            IList<IDocument> trainingDocumentsWithClass = GetTrainingDocumentsByClassName(docSet, className);

            // An empty key returns the class's training documents without any key filtering.
            if (string.IsNullOrEmpty(key))
                return trainingDocumentsWithClass;

            return trainingDocumentsWithClass.Where(doc => doc.KeyValuePairs.Keys.Contains(key))
                                             .Where(doc => Convert.ToBoolean(doc.KeyValuePairs[key])).ToList();
        }
    }
}
