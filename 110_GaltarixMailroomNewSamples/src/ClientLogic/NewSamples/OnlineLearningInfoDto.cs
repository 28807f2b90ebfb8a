namespace Galtarix.Mailroom.ClientLogic.NewSamples
{
    /// <summary>
    /// The learning choices of one document (its online-learning info file) as plain values, handed to the
    /// new-samples store and the knowledge-base learning.
    /// </summary>
    public class OnlineLearningInfoDto
    {
        public bool OlClassification { get; set; }

        public bool OlExtraction { get; set; }

        public bool OlSpecific { get; set; }

        public bool OlSeparation { get; set; }

        public string OlComment { get; set; }

        public string NtUser { get; set; }

        public string NtStation { get; set; }
    }
}
