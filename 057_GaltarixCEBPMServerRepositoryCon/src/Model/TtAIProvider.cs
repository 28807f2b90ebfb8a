namespace Galtarix.CEBPM.Server.Repository.Connector.Model
{
    /// <summary>
    /// The numeric values are explicit and should be kept stable if they are stored or sent as
    /// integers.
    /// </summary>
    public enum Provider
    {
        ChatGpt = 0,
        AzureOpenAi = 1,
        AiProxy = 2
    }

    /// <summary>
    /// These are AI provider settings used by the designer. ErrorMessage carries a retrieval
    /// failure instead of an exception.
    /// </summary>
    public class TtAIProvider
    {
        public Provider Provider { get; set; }
        public string Id { get; set; }
        public string Name { get; set; }
        public string ApiUrl { get; set; }
        public string ApiKey { get; set; }  // Only for internal use, it must be encrypted when sent through WS
        public string Model { get; set; }
        public double Temperature { get; set; }
        public int AuthenticationType { get; set; }
        public string StandardModelAccessToken { get; set; } // Only for internal use, it must be encrypted when sent through WS
        public string TenantId { get; set; }
        /// <summary>
        /// This is only meaningful for the Standard Model.
        /// </summary>
        public long RemainingTokenAllocation { get; set; } // Only for Standard Model
        public bool AsyncAiProxyCalls { get; set; } // Only for AI Proxy Provider
        public string ErrorMessage { get; set; }
    }
}
