/*
 * Declares the discovery engine's operations as a plain .NET interface: cluster and document
 * lookups, labeling, clustering, confidence queries and folder binding.
 */
using System;


namespace Galtarix.Cascade.InfoDiscovery
{
    /// <summary>
    /// CscInformationDiscoveryClass declares each of these 26 members as an extern with the same
    /// signature and adds the COM marshaling attributes.
    /// </summary>
    public interface ICscInformationDiscovery
    {
        int get_DocumentIDOfCluster(int clusterIndex, int DocumentIndex);

        string get_DocumentFilenameOfCluster(int clusterIndex, int DocumentIndex);

        void UpdateDocumentLabels();

        string get_DocumentLabel(int labelIndex);

        /// <summary>
        /// A document can be labeled here by cluster and document index, or below by document ID.
        /// </summary>
        void MarkDocument(int clusterIndex, int DocumentIndex, string userLabel);

        void RemoveDocumentLabelByIndex(int Index);

        void RemoveDocumentLabelByName(string label);

        void Reset();

        int get_GroupRepresentive(int clusterIndex);

        int get_InterestingClusterSize(int clusterIndex);

        int get_DocumentIDOfInterestingCluster(int clusterIndex, int DocumentIndex);

        string get_DocumentFilenameOfInterestingCluster(int clusterIndex, int DocumentIndex);

        void MarkDocumentWithDocID(int docId, string userLabel);

        string get_DocumentFilenameByID(int docId);

        int get_ClusterOfDocumentByID(int docId);

        int get_GroupRepresentiveOfInterestingCluster(int clusterIndex);

        void Cluster();

        int get_UnclassifiedDocumentByIndex(int Index);

        void RenameDocumentLabelByIndex(int Index, string newLabel);

        void RenameDocumentLabelByName(string oldLabel, string newLabel);

        bool IsDocumentMarked(int docId);

        void SeperateLayoutsByID(int catId);

        void SeperateLayoutsByName(string category);

        float get_ContentConfidence(int docId);

        float get_LayoutConfidence(int docId);

        void SetXFolder(ICscXFolder pXFolder);

    }

}
