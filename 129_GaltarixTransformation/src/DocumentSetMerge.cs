using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using Galtarix.Transformation.Interfaces;
using Galtarix.Cascade.ImageClassifier;

namespace Galtarix.Transformation
{
    public class DocumentSetMerge
    {
        /// <summary>
        /// Merge documentsets. documents from the source documentset will be merged into the destination documentset.
        /// the filelocation for the documents in the source documentset will be adjusted to the location of the destination 
        /// documentset
        /// 
        /// Source and Destination Documentset must be saved before calling this function to ensure that all imagefile and metadatafiles
        /// have been saved to disk.
        /// 
        /// 
        /// There is currenty 3 cases which will not be supported:
        /// 
        /// 1) Marking documents as cover page or back document.
        /// 
        /// Reason: Cover and back documents are special documents which will influence how document splitter merges
        /// documents with the same doctype.
        /// 
        /// 2) Marking a document for relearming will not set this mark to the destination document
        /// 
        /// Reason: Since versioning will not be supported by destination documentsets this mark will be useless
        /// 
        /// 3) Overwrite rejected documents in destination documentsets
        /// 
        /// Reason: For documents that have been rejected in batch their status should be kepts as rejected
        /// It should be ensured by the calling code that documents with the same filename not marked as rejected
        /// if this is expectet behavior.
        /// 
        /// Subsets:
        /// When mergin subsets the following scenarios can occur
        /// 
        /// 1) Source subset name already exitst in destination documentset:
        ///     - remark: this will only be the case if destination subset is not empty.
        ///     - remark: merging empty subsets can be ignored.
        ///     - consecquence: merge document from source and add references
        ///     
        /// 2) Source subset name does not exitst in destination set
        ///     - consecquence: create subset, merge documents, add references
        /// 
        /// the outpaut filename is not changed since no renameing of files etc will take place in this process. the function will
        /// not sanitycheck for filename clashes. the outputfilename is auomatically changed before export so if clashes exist
        /// they will be handledby the renaming functionality of import providers
        /// </summary>
        public DocumentSet MergeDocumentsets(DocumentSet docSetSource, DocumentSet docSetDestination)
        {
            IList<String> sourceDocumentSubsets = docSetSource.GetDocumentSubSetNames();

            IList<String> destinationDocumentSubsets = docSetDestination.GetDocumentSubSetNames();

            string sourceAllDocuments = docSetSource.AllDocumentsSubSet.Name;
            
            foreach (string sourceSubsetName in sourceDocumentSubsets)
            {
                // The all-documents group is skipped because it lists the documents of every other
                // group, and merging it would hand on each document a second time.
                if (sourceSubsetName == sourceAllDocuments)
                {
                    continue;
                }

                // An existing destination group is merged into directly; a missing one is created
                // first so that MergeSubSets can fetch it by name.
                if (destinationDocumentSubsets.Contains(sourceSubsetName))
                {
                    MergeSubSets(docSetSource, docSetDestination, sourceSubsetName);
                }
                else
                {
                    //destination documentset does not contain source subset already
                    docSetDestination.CreateDocumentSubSet(sourceSubsetName);
                    MergeSubSets(docSetSource, docSetDestination, sourceSubsetName);
                }

            }

            // The same destination instance passed in is returned, now holding the merged groups.
            return docSetDestination;
        }

        private void MergeSubSets(IDocumentSet docSetSource, IDocumentSet docSetDestination, string subSetName)
        {
            // Refusing the same instance matters because merging a set into itself would compare
            // each subset against itself; only reference identity is checked, so two distinct
            // objects loaded from the same files are not refused.
            if (Object.ReferenceEquals(docSetSource, docSetDestination))
            {
                throw new DocumentSetException("only seperate documents sets can be merged");
            }

            IDocumentSubSet sourceDocumentSubSet = docSetSource.GetDocumentSubSet(subSetName);
            IDocumentSubSet destinationDocumentSubSet = docSetDestination.GetDocumentSubSet(subSetName);
            
            var sourceNumberOfDocuments = sourceDocumentSubSet.TotalNumberDocs;
            // The destination count is read once, before any document is handed on, so the inner
            // search only scans documents that were in the destination subset before this call.
            var destinationNumberOfDocuments = destinationDocumentSubSet.TotalNumberDocs;

            for (int i = 0; i < sourceNumberOfDocuments; i++)
            {
                IDocument docSource = sourceDocumentSubSet.GetDocumentByGlobalIndex(i);

                //check if current source document already exitst in destination documentset

                string sourceDocFilename = docSource.Filename; //currentpage filename
                bool docAlreadyExists =  false;
                IDocument docDestination = null;

                // This is a linear scan per source document, so a merge costs source count times
                // destination count comparisons; 200 against 300 documents means up to 60,000
                // comparisons.
                for (int j = 0; j < destinationNumberOfDocuments; j++)
                {
                    docDestination = destinationDocumentSubSet.GetDocumentByGlobalIndex(j);

                    string destinationDocFilename = docDestination.Filename;

                    //check if same filename exitst in both subsets. note: currently not sanity check for other attributes implemented
                    if (sourceDocFilename == destinationDocFilename)
                    {
                        docAlreadyExists = true;
                        break;
                    }
                }


                // A null source document is passed over, and a document whose name already exists
                // in the destination subset is never handed on again, which keeps repeated merges
                // from duplicating entries.
                if (docSource != null && !docAlreadyExists)
                {

                    IDocument appDocument = null;
                    DocumentSubSet appDocSubSet = null;
                    string destinationAllDocuments = docSetDestination.AllDocumentsSubSet.Name;
                        
                    //we need to check if the docuement is already part of another subset so we can add reference for this document if neccessary

                    //collect all subsets and get all files also check for allAppDocuments set
                    foreach (String appDocSubSetName in docSetDestination.GetDocumentSubSetNames())
                    {
                        //filter out subset to merge and all appDocs-subset
                        if (appDocSubSetName != destinationAllDocuments && appDocSubSetName != subSetName)
                        {
                            appDocSubSet = (DocumentSubSet)docSetDestination.GetDocumentSubSet(appDocSubSetName);

                            foreach (Document currentAppDose in appDocSubSet.Documents)
                            {
                                if (currentAppDose.Filename == sourceDocFilename)
                                {
                                    appDocument = currentAppDose;
                                    break;
                                }
                            }

                            // Stops at the first group holding a matching file name, so later
                            // groups are not searched.
                            if (appDocument != null)
                            {
                                break;
                            }
                        }
                    }
                        
                    if (appDocument == null)
                    {
                        destinationDocumentSubSet.AddReference(docSetDestination.Add(docSource, "", false, 0));
                    }
                    else
                    {
                        destinationDocumentSubSet.AddReference(appDocument);
                    }
                }
            }

            // Saving happens once per merged subset, so the target set is written to disk after
            // every group, including groups with no new documents.
            docSetDestination.Save();
        }
    }

    /// <summary>
    /// Kinds of document file, with NotSupported as the default value 0.
    /// </summary>
    public enum DocumentType
    {
        NotSupported, PDF, Text, TIFF
    }

}
