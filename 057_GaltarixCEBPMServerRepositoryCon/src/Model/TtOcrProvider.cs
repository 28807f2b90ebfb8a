namespace Galtarix.CEBPM.Server.Repository.Connector.Model
{
    /// <summary>
    /// These are OCR provider settings. Several fields apply only to the Standard Model, and
    /// ErrorMessage carries a retrieval failure.
    /// </summary>
    public class TtOcrProvider
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string ApiUrl { get; set; }
        public int AuthenticationType { get; set; }
        public string ApiKey { get; set; } // Can be AccessKey too
        public string AccessToken { get; set; } // Only for internal use, it must be encrypted when sent through WS
        public int ModelType { get; set; }    // Only used for Standard Model
        public string TenantId { get; set; }  // Only used for Standard Model
        public long RemainingAllocation { get; set; } // Only for Standard Model
        public bool UseSystemVolume { get; set; }   // Only for Standard Model
        public string ErrorMessage { get; set; }
    }
}
