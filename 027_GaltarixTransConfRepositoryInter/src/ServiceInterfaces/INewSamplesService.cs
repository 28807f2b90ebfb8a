namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Service to download new training set samples from the server
    /// </summary>
    public interface INewSamplesService
    {
        /// <summary>
        /// Number of new samples waiting for the given folder.
        /// </summary>
        int AvailableNewSamples(string onlineLearningFolderId);

        int ResetNewSamples(string onlineLearningFolderId);

        void GetNewSamples(string onlineLearningFolderId, string folder);

        /// <summary>
        /// Fetches one chunk of at most maxSize and maxDocs. Restart begins the sequence again; the
        /// string result describes the chunk.
        /// </summary>
        string GetNewSampleChunk(string folder, string onlineLearningFolderId, bool restart, int maxSize, int maxDocs);

        /// <summary>
        /// This call will destroy the local new online learning samples. It should be done either before or after downloading all new
        /// samples or cancelling the download (the call to this method should be issued in a finally block). The error code returned
        /// from this call, if required, should be called with the same parameters as the call to stop getting downloads.
        /// </summary>
        int DeleteDownloadedNewSamples(string onlineLearningFolderId);

		/// <summary>
		/// Sets the upper limit on new samples kept for this folder.
		/// </summary>
		void UpdateMaxNewSamples(string onlineLearningFolderId, int maxNewSamples);
    }
}
