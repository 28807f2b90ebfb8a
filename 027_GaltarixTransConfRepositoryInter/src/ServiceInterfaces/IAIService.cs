namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Service interface related to accessing language options defined in TA. Should also include options
    /// for other kinds of AI options in the future (maybe a more general AIService with specific calls to each
    /// AIService?)
    /// </summary>
    public interface IAIService
    {
        /// <summary>
        /// Gets the Azure Document Intelligence AI providers to be used in extraction projects, to use in a dropdown
        /// </summary>
        /// <returns></returns>
        string GetAIProviderForExtractionJson();
        
        /// <summary>
        /// Gets the Azure Document Intelligence AI providers to be used in classification projects
        /// </summary>
        /// <returns></returns>
        string GetAIProviderForClassificationJson();
    }
}
